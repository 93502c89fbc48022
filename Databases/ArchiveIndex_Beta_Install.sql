-- Archive index DB (ArchiveIndex_Beta_Install.mdb): the tables and saved queries the program reads, and the plainest default rows.
CREATE TABLE tblCBMRun (
  [CBMRunID] INTEGER NOT NULL,
  [Author] VARCHAR(255) COLLATE NOCASE,
  [CBMVersionID] INTEGER,
  [ClientID] INTEGER,
  [CompletedAt] DATETIME,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [InputCBMRunID] INTEGER,
  [InputDBID] INTEGER,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [StartedAt] DATETIME,
  [Status] INTEGER,
  PRIMARY KEY ([CBMRunID])
);
CREATE TABLE tblSimulation (
  [AllSPUsProcessed] BIT,
  [Author] VARCHAR(255) COLLATE NOCASE,
  [CBMInputFilesPath] VARCHAR(255) COLLATE NOCASE,
  [CBMOutputFilesPath] VARCHAR(255) COLLATE NOCASE,
  [CBMRunID] INTEGER,
  [CompletedAt] DATETIME,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [InputDBID] INTEGER,
  [InputSimulationID] INTEGER,
  [IsArchived] BIT,
  [IsInCombinedArchive] BIT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [ResultsDBName] VARCHAR(255) COLLATE NOCASE,
  [ResultsDBPath] VARCHAR(255) COLLATE NOCASE,
  [ResultsPermArchID] INTEGER,
  [RulesVersionID] INTEGER,
  [StandInitializationID] INTEGER,
  [SimulationID] INTEGER NOT NULL,
  [StartedAt] DATETIME,
  [Status] INTEGER,
  [YearsInTimestep] INTEGER,
  PRIMARY KEY ([SimulationID])
);
CREATE TABLE tblStandInitialization (
  [Author] VARCHAR(255) COLLATE NOCASE,
  [CompletedAt] DATETIME,
  [ClientID] INTEGER,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [InputDBID] INTEGER,
  [InputStandInitializationID] INTEGER,
  [MakelistVersionID] INTEGER,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [StandInitializationID] INTEGER NOT NULL,
  [StartedAt] DATETIME,
  [Status] INTEGER,
  PRIMARY KEY ([StandInitializationID])
);
CREATE TABLE tblClient (
  [ClientID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [ServiceStatus] INTEGER,
  [CanScheduleManually] BIT,
  [IsAlwaysAvailable] BIT,
  [MachineName] VARCHAR(255) COLLATE NOCASE,
  [TotalServiceHours] INTEGER,
  [WorkingDirectory] VARCHAR(255) COLLATE NOCASE,
  [StartTime] DATETIME,
  [EndTime] DATETIME,
  PRIMARY KEY ([ClientID])
);
CREATE TABLE tblInputDB (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [InputDBID] INTEGER NOT NULL,
  [InputPermArchID] INTEGER,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [Path] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([InputDBID])
);
CREATE TABLE tblStatus (
  [Name] VARCHAR(255) COLLATE NOCASE,
  [StatusID] INTEGER NOT NULL,
  PRIMARY KEY ([StatusID])
);
CREATE TABLE tblClimateEffectsDefault (
  [GrowthIntercept] DOUBLE,
  [GrowthSlope] DOUBLE,
  [PrecipOnFireIntercept] DOUBLE,
  [PrecipOnFireSlope] DOUBLE,
  [PrecipOnInsectsIntercept] DOUBLE,
  [PrecipOnInsectsSlope] DOUBLE,
  [TempOnFireIntercept] DOUBLE,
  [TempOnFireSlope] DOUBLE,
  [TempOnInsectsIntercept] DOUBLE,
  [TempOnInsectsSlope] DOUBLE
);
CREATE TABLE tblCBMVersion (
  [CBMVersionID] INTEGER NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [ExecutableFileName] VARCHAR(255) COLLATE NOCASE,
  [ExecutablePath] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [Type] VARCHAR(255) COLLATE NOCASE,
  [Version] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([CBMVersionID])
);
CREATE TABLE tblMakelistVersion (
  [MakelistVersionID] INTEGER NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [ExecutableFileName] VARCHAR(255) COLLATE NOCASE,
  [ExecutablePath] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [Type] VARCHAR(255) COLLATE NOCASE,
  [Version] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([MakelistVersionID])
);
CREATE TABLE tblAdminBoundaryDefault (
  [AdminBoundaryID] SMALLINT NOT NULL,
  [AdminBoundaryName] VARCHAR(255) COLLATE NOCASE,
  [HardwoodStumpProportion] SINGLE,
  [HardwoodTopProportion] SINGLE,
  [SoftwoodStumpProportion] SINGLE,
  [SoftwoodTopProportion] SINGLE,
  PRIMARY KEY ([AdminBoundaryID])
);
CREATE TABLE tblEcoBoundaryDefault (
  [AverageAge] SMALLINT,
  [AverageDOM] SINGLE,
  [DecayMult] SINGLE,
  [EcoBoundaryID] SMALLINT NOT NULL,
  [EcoBoundaryName] VARCHAR(255) COLLATE NOCASE,
  [HardwoodBranchSnagToDOM] SINGLE,
  [HardwoodBranchTurnOverRate] SINGLE,
  [HardwoodFoliageFallRate] SINGLE,
  [HardwoodStemSnagToDOM] SINGLE,
  [SoftwoodBranchSnagToDOM] SINGLE,
  [SoftwoodBranchTurnOverRate] SINGLE,
  [SoftwoodFoliageFallRate] SINGLE,
  [SoftwoodStemSnagToDOM] SINGLE,
  [StemAnnualTurnOverRate] SINGLE,
  PRIMARY KEY ([EcoBoundaryID])
);
CREATE TABLE tblSPUDefault (
  [AdminBoundaryID] SMALLINT,
  [EcoBoundaryID] SMALLINT,
  [SPUDefaultID] INTEGER,
  [SPUID] INTEGER NOT NULL,
  [MapsheetID] INTEGER,
  PRIMARY KEY ([SPUID])
);
CREATE TABLE tblSpeciesTypeDefault (
  [BranchesToBranchSnag] SINGLE,
  [CanFI_Code] SMALLINT,
  [CoarseRootTurnProp] SINGLE,
  [FineRootTurnPropIntercept] SINGLE,
  [FineRootTurnPropSlope] SINGLE,
  [ForestTypeID] SMALLINT,
  [GenusID] SMALLINT,
  [HwoodDecayMultiplier] SINGLE,
  [InterceptRootToTotal] SINGLE,
  [SlopeRootToTotal] SINGLE,
  [SpeciesTypeID] SMALLINT NOT NULL,
  [SpeciesTypeName] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([SpeciesTypeID])
);
CREATE TABLE tblAfforestationPreTypeDefault (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [PreTypeID] INTEGER NOT NULL,
  PRIMARY KEY ([PreTypeID])
);
CREATE TABLE tblDisturbanceTypeDefault (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DistTypeID] SMALLINT NOT NULL,
  [DistTypeName] VARCHAR(255) COLLATE NOCASE,
  [IsMultiYear] BIT,
  [IsStandReplacing] BIT,
  [MultiYearCount] SMALLINT,
  [OnOffSwitch] BIT,
  PRIMARY KEY ([DistTypeID])
);
CREATE TABLE tblBiomassToCarbonDefault (
  [BiomassID] SMALLINT NOT NULL,
  [Multiplier] SINGLE,
  [Softwood] BIT NOT NULL,
  PRIMARY KEY ([BiomassID], [Softwood])
);
CREATE TABLE tblClimateDefault (
  [DefaultSPUID] INTEGER NOT NULL,
  [MeanAnnualPrecip] SINGLE,
  [MeanAnnualTemp] SINGLE,
  [Year] SMALLINT NOT NULL,
  PRIMARY KEY ([DefaultSPUID], [Year])
);
CREATE TABLE tblCompilationScenarioLookupDefault (
  [AdminBoundaryID] SMALLINT,
  [SPUDefaultID] INTEGER NOT NULL,
  PRIMARY KEY ([SPUDefaultID])
);
CREATE TABLE tblDMAssociationDefault (
  [AnnualOrder] SMALLINT NOT NULL,
  [DefaultDisturbanceTypeID] SMALLINT NOT NULL,
  [DefaultEcoBoundaryID] SMALLINT NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DMID] SMALLINT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([DefaultDisturbanceTypeID], [DefaultEcoBoundaryID], [AnnualOrder])
);
CREATE TABLE tblDMAssociationSPUDefault (
  [AnnualOrder] SMALLINT NOT NULL,
  [DefaultDisturbanceTypeID] SMALLINT NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DMID] SMALLINT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [SPUID] INTEGER NOT NULL,
  PRIMARY KEY ([DefaultDisturbanceTypeID], [SPUID], [AnnualOrder])
);
CREATE TABLE tblDOMParametersDefault (
  [MaxDecayRate_hard] SINGLE,
  [MaxDecayRate_soft] SINGLE,
  [OrganicMatterDecayRate] SINGLE,
  [PropToAtmosphere] SINGLE,
  [Q10] SINGLE,
  [ReferenceTemp] SINGLE,
  [SoilPoolID] SMALLINT NOT NULL,
  PRIMARY KEY ([SoilPoolID])
);
CREATE TABLE tblPeatDefault (
  [AnnualCarbonAddition] SINGLE,
  [AnnualCarbonLossRate] SINGLE,
  [SoilPoolID] SMALLINT NOT NULL,
  PRIMARY KEY ([SoilPoolID])
);
CREATE TABLE tblForestTypeDefault (
  [ForestTypeID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([ForestTypeID])
);
CREATE TABLE tblGenusTypeDefault (
  [GenusID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([GenusID])
);
CREATE TABLE tblDM (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DMID] SMALLINT NOT NULL,
  [DMStructureID] SMALLINT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([DMID])
);
CREATE TABLE tblDMValuesLookup (
  [DMColumn] BYTE NOT NULL,
  [DMID] SMALLINT NOT NULL,
  [DMRow] BYTE NOT NULL,
  [Proportion] SINGLE,
  PRIMARY KEY ([DMColumn], [DMID], [DMRow])
);
CREATE TABLE tblSVLAttributesDefaultAfforestation (
  [AdminBoundaryID] SMALLINT NOT NULL,
  [BlackCPool] DOUBLE,
  [BranchSnagPoolC_HW] DOUBLE,
  [BranchSnagPoolC_SW] DOUBLE,
  [EcoBoundaryID] SMALLINT NOT NULL,
  [FSoilPoolC_AG] DOUBLE,
  [FSoilPoolC_BG] DOUBLE,
  [HW_CoarseRootBiomassCarbon] DOUBLE,
  [HW_FineRootBiomassCarbon] DOUBLE,
  [HW_FoliageBiomassCarbon] DOUBLE,
  [HW_MerchantableBiomassCarbon] DOUBLE,
  [HW_OtherBiomassCarbon] DOUBLE,
  [HW_SubMerchantableBiomassCarbon] DOUBLE,
  [MSoilPoolC] DOUBLE,
  [PreTypeID] INTEGER NOT NULL,
  [PSoilPoolC] DOUBLE,
  [SSoilPoolC_AG] DOUBLE,
  [SSoilPoolC_BG] DOUBLE,
  [StemSnagPoolC_HW] DOUBLE,
  [StemSnagPoolC_SW] DOUBLE,
  [SW_CoarseRootBiomassCarbon] DOUBLE,
  [SW_FineRootBiomassCarbon] DOUBLE,
  [SW_FoliageBiomassCarbon] DOUBLE,
  [SW_MerchantableBiomassCarbon] DOUBLE,
  [SW_OtherBiomassCarbon] DOUBLE,
  [SW_SubMerchantableBiomassCarbon] DOUBLE,
  [VFSoilPoolC_AG] DOUBLE,
  [VFSoilPoolC_BG] DOUBLE,
  PRIMARY KEY ([AdminBoundaryID], [EcoBoundaryID], [PreTypeID])
);
CREATE TABLE tblBioTotalStemwoodForestTypeDefault (
  [DefaultSPUID] INTEGER NOT NULL,
  [DefaultForestTypeID] SMALLINT NOT NULL,
  [A] DOUBLE,
  [B] DOUBLE,
  [a_nonmerch] DOUBLE,
  [b_nonmerch] DOUBLE,
  [k_nonmerch] DOUBLE,
  [cap_nonmerch] DOUBLE,
  [a_sap] DOUBLE,
  [b_sap] DOUBLE,
  [k_sap] DOUBLE,
  [cap_sap] DOUBLE,
  [a1] DOUBLE,
  [a2] DOUBLE,
  [a3] DOUBLE,
  [b1] DOUBLE,
  [b2] DOUBLE,
  [b3] DOUBLE,
  [c1] DOUBLE,
  [c2] DOUBLE,
  [c3] DOUBLE,
  [min_volume] DOUBLE,
  [max_volume] DOUBLE,
  [low_stemwood_prop] DOUBLE,
  [high_stemwood_prop] DOUBLE,
  [low_stembark_prop] DOUBLE,
  [high_stembark_prop] DOUBLE,
  [low_branches_prop] DOUBLE,
  [high_branches_prop] DOUBLE,
  [low_foliage_prop] DOUBLE,
  [high_foliage_prop] DOUBLE,
  PRIMARY KEY ([DefaultSPUID], [DefaultForestTypeID])
);
CREATE TABLE tblBioTotalStemwoodGenusDefault (
  [DefaultSPUID] INTEGER NOT NULL,
  [DefaultGenusID] SMALLINT NOT NULL,
  [A] DOUBLE,
  [B] DOUBLE,
  [a_nonmerch] DOUBLE,
  [b_nonmerch] DOUBLE,
  [k_nonmerch] DOUBLE,
  [cap_nonmerch] DOUBLE,
  [a_sap] DOUBLE,
  [b_sap] DOUBLE,
  [k_sap] DOUBLE,
  [cap_sap] DOUBLE,
  [a1] DOUBLE,
  [a2] DOUBLE,
  [a3] DOUBLE,
  [b1] DOUBLE,
  [b2] DOUBLE,
  [b3] DOUBLE,
  [c1] DOUBLE,
  [c2] DOUBLE,
  [c3] DOUBLE,
  [min_volume] DOUBLE,
  [max_volume] DOUBLE,
  [low_stemwood_prop] DOUBLE,
  [high_stemwood_prop] DOUBLE,
  [low_stembark_prop] DOUBLE,
  [high_stembark_prop] DOUBLE,
  [low_branches_prop] DOUBLE,
  [high_branches_prop] DOUBLE,
  [low_foliage_prop] DOUBLE,
  [high_foliage_prop] DOUBLE,
  PRIMARY KEY ([DefaultSPUID], [DefaultGenusID])
);
CREATE TABLE tblBioTotalStemwoodSpeciesTypeDefault (
  [DefaultSPUID] INTEGER NOT NULL,
  [DefaultSpeciesTypeID] SMALLINT NOT NULL,
  [A] DOUBLE,
  [B] DOUBLE,
  [a_nonmerch] DOUBLE,
  [b_nonmerch] DOUBLE,
  [k_nonmerch] DOUBLE,
  [cap_nonmerch] DOUBLE,
  [a_sap] DOUBLE,
  [b_sap] DOUBLE,
  [k_sap] DOUBLE,
  [cap_sap] DOUBLE,
  [a1] DOUBLE,
  [a2] DOUBLE,
  [a3] DOUBLE,
  [b1] DOUBLE,
  [b2] DOUBLE,
  [b3] DOUBLE,
  [c1] DOUBLE,
  [c2] DOUBLE,
  [c3] DOUBLE,
  [min_volume] DOUBLE,
  [max_volume] DOUBLE,
  [low_stemwood_prop] DOUBLE,
  [high_stemwood_prop] DOUBLE,
  [low_stembark_prop] DOUBLE,
  [high_stembark_prop] DOUBLE,
  [low_branches_prop] DOUBLE,
  [high_branches_prop] DOUBLE,
  [low_foliage_prop] DOUBLE,
  [high_foliage_prop] DOUBLE,
  PRIMARY KEY ([DefaultSPUID], [DefaultSpeciesTypeID])
);
CREATE TABLE tblRulesVersion (
  [RulesVersionID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([RulesVersionID])
);
CREATE TABLE tblPermArch (
  [PermArchID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([PermArchID])
);
CREATE TABLE tblProcessedSPU (
  [SimulationID] INTEGER NOT NULL,
  [SPUID] INTEGER NOT NULL,
  [Processed] BIT,
  PRIMARY KEY ([SimulationID], [SPUID])
);
CREATE TABLE tblSourceName (
  [DMStructureID] SMALLINT NOT NULL,
  [Row] BYTE NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([DMStructureID], [Row])
);
CREATE TABLE tblSinkName (
  [DMStructureID] SMALLINT NOT NULL,
  [Column] BYTE NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([DMStructureID], [Column])
);
CREATE TABLE tblUNFCCCLandClass (
  [UNFCCCLandClassID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([UNFCCCLandClassID])
);
CREATE TABLE tblBiomassComponent (
  [BiomassComponentName] VARCHAR(255) COLLATE NOCASE,
  [BiomassID] SMALLINT NOT NULL,
  PRIMARY KEY ([BiomassID])
);
CREATE TABLE tblOldToNewDistTypeMapping (
  [OldDistTypeID] SMALLINT NOT NULL,
  [NewDistTypeID] SMALLINT,
  PRIMARY KEY ([OldDistTypeID])
);
CREATE TABLE tblNewDefaultSPUIDLookup (
  [OldDefaultSPUID] INTEGER NOT NULL,
  [NewDefaultSPUID] INTEGER,
  PRIMARY KEY ([OldDefaultSPUID])
);
CREATE TABLE tblInputTable4RRDBTable (
  [MappingID] INTEGER NOT NULL,
  [RulesVersionID] INTEGER,
  [TableNameInPreDB] VARCHAR(255) COLLATE NOCASE,
  [TableNameInPostDB] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([MappingID])
);
CREATE TABLE tblInput2OutputColMapping (
  [MappingID] INTEGER NOT NULL,
  [SourceColName] VARCHAR(255) COLLATE NOCASE NOT NULL,
  [DestinationColName] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([MappingID], [SourceColName])
);
CREATE TABLE tblRecSourceRule (
  [RecSourceRuleID] INTEGER NOT NULL,
  [RuleVersionID] INTEGER,
  [FileNamePattern] VARCHAR(255) COLLATE NOCASE,
  [AltFileNamePattern] VARCHAR(255) COLLATE NOCASE,
  [PostfixSQL] VARCHAR(255),
  [ParentTableName] VARCHAR(255) COLLATE NOCASE,
  [LinesPerTextFileRec] INTEGER,
  [NumCRLFsBetweenRecs] INTEGER,
  [FirstIndexOfClassifierValueID] INTEGER,
  PRIMARY KEY ([RecSourceRuleID])
);
CREATE TABLE tblRepFieldsRule (
  [RepFieldsRuleID] INTEGER NOT NULL,
  [RecSourceRuleID] INTEGER,
  [WritesToMultTables] BIT DEFAULT 0,
  [NumParentPrimKeyFields] INTEGER,
  [ChildTableName] VARCHAR(255) COLLATE NOCASE,
  [ForeignKeyFieldIDs] VARCHAR(255),
  [FirstRepeatedArrayItem] INTEGER,
  [ColumnsPerRepeat] INTEGER,
  [NumReps] INTEGER,
  [RepKeyDataImplied] BIT DEFAULT 0,
  [RepKeyValuesSQL] VARCHAR(255),
  [RepKeyFieldIDs] VARCHAR(255),
  PRIMARY KEY ([RepFieldsRuleID])
);
CREATE TABLE tblColumnMapping (
  [ColumnMappingID] INTEGER NOT NULL,
  [RecSourceRuleID] INTEGER,
  [ArrayElementID] INTEGER,
  [DestinationFieldID] INTEGER,
  [IsChildTableField] BIT DEFAULT 0,
  PRIMARY KEY ([ColumnMappingID])
);
CREATE VIEW qrySimulationJoin AS
SELECT tblSimulation.AllSPUsProcessed, tblSimulation.Author, tblSimulation.CBMInputFilesPath, tblSimulation.CBMOutputFilesPath,
  tblSimulation.CBMRunID, tblCBMRun.Name AS CBMRunName, tblSimulation.CompletedAt, tblSimulation.Description,
  tblInputDB.Path || '\' || tblInputDB.Name AS InputDB, tblSimulation.InputSimulationID, tblSimulation.IsArchived,
  tblSimulation.IsInCombinedArchive, tblSimulation.Name, tblSimulation.ResultsDBPath || '\' || tblSimulation.ResultsDBName AS ResultsDB,
  tblSimulation.SimulationID, tblSimulation.StandInitializationID, tblStandInitialization.Name AS StandInitializationName,
  tblSimulation.StartedAt, tblSimulation.Status, tblPermArch.Name AS ResultsPermArch, tblRulesVersion.Name AS RulesVersionName
FROM tblSimulation
  LEFT JOIN tblCBMRun ON tblSimulation.CBMRunID = tblCBMRun.CBMRunID
  LEFT JOIN tblStandInitialization ON tblSimulation.StandInitializationID = tblStandInitialization.StandInitializationID
  LEFT JOIN tblInputDB ON tblSimulation.InputDBID = tblInputDB.InputDBID
  LEFT JOIN tblPermArch ON tblSimulation.ResultsPermArchID = tblPermArch.PermArchID
  LEFT JOIN tblRulesVersion ON tblSimulation.RulesVersionID = tblRulesVersion.RulesVersionID
ORDER BY tblSimulation.SimulationID;
CREATE VIEW qryStandInitializationJoin AS
SELECT tblStandInitialization.Author, tblStandInitialization.ClientID, tblClient.Name AS ClientName, tblStandInitialization.CompletedAt,
  tblStandInitialization.Description, tblInputDB.Path || '\' || tblInputDB.Name AS InputDB, tblStandInitialization.InputDBID,
  tblStandInitialization.InputStandInitializationID,
  tblMakelistVersion.ExecutablePath || '\' || tblMakelistVersion.ExecutableFileName AS MakelistExecutable,
  tblStandInitialization.MakelistVersionID, tblStandInitialization.Name, tblStandInitialization.StandInitializationID,
  tblStandInitialization.StartedAt, tblStandInitialization.Status
FROM tblStandInitialization
  LEFT JOIN tblClient ON tblStandInitialization.ClientID = tblClient.ClientID
  LEFT JOIN tblInputDB ON tblStandInitialization.InputDBID = tblInputDB.InputDBID
  LEFT JOIN tblMakelistVersion ON tblStandInitialization.MakelistVersionID = tblMakelistVersion.MakelistVersionID
ORDER BY tblStandInitialization.StandInitializationID;
CREATE VIEW qryCBMRunJoin AS
SELECT tblCBMRun.Author, tblCBMVersion.ExecutablePath || '\' || tblCBMVersion.ExecutableFileName AS CBMExecutable, tblCBMRun.CBMRunID,
  tblCBMRun.ClientID, tblCBMRun.CompletedAt, tblCBMRun.Description, tblInputDB.Path || '\' || tblInputDB.Name AS InputDB,
  tblCBMRun.InputDBID, tblCBMRun.Name, tblCBMRun.StartedAt, tblCBMRun.Status
FROM tblCBMRun
  LEFT JOIN tblCBMVersion ON tblCBMRun.CBMVersionID = tblCBMVersion.CBMVersionID
  LEFT JOIN tblInputDB ON tblCBMRun.InputDBID = tblInputDB.InputDBID
ORDER BY tblCBMRun.CBMRunID;
CREATE VIEW qrySimulationStages AS
SELECT tblSimulation.SimulationID, tblSimulation.Status FROM tblSimulation;
CREATE TRIGGER qrySimulationStages_Update INSTEAD OF UPDATE ON qrySimulationStages
BEGIN
  UPDATE tblSimulation SET Status = NEW.Status, StartedAt = NULL, CompletedAt = NULL, AllSPUsProcessed = 0, ResultsDBName = NULL, ResultsDBPath = NULL
    WHERE SimulationID = OLD.SimulationID;
  UPDATE tblStandInitialization SET Status = NEW.Status, StartedAt = NULL, CompletedAt = NULL
    WHERE StandInitializationID = (SELECT StandInitializationID FROM tblSimulation WHERE SimulationID = OLD.SimulationID);
  UPDATE tblCBMRun SET Status = NEW.Status, StartedAt = NULL, CompletedAt = NULL
    WHERE CBMRunID = (SELECT CBMRunID FROM tblSimulation WHERE SimulationID = OLD.SimulationID);
  DELETE FROM tblProcessedSPU WHERE SimulationID = OLD.SimulationID;
END;
CREATE TRIGGER trgInputDBDelete AFTER DELETE ON tblInputDB
BEGIN
  DELETE FROM tblSimulation WHERE InputDBID = OLD.InputDBID;
  DELETE FROM tblStandInitialization WHERE InputDBID = OLD.InputDBID;
  DELETE FROM tblCBMRun WHERE InputDBID = OLD.InputDBID;
END;
CREATE TRIGGER trgSimulationDelete AFTER DELETE ON tblSimulation
BEGIN
  DELETE FROM tblProcessedSPU WHERE SimulationID = OLD.SimulationID;
END;
CREATE TABLE MSysJetQueries (
  [Name] VARCHAR(255) COLLATE NOCASE NOT NULL,
  [SQL] TEXT,
  PRIMARY KEY ([Name])
);
INSERT INTO MSysJetQueries (Name, SQL) VALUES ('qryResetCbmRunStatus', 'UPDATE qrySimulationStages SET Status = 2 WHERE SimulationID = @simulation_id');
INSERT INTO tblStatus (StatusID, Name) VALUES (0, 'Done');
INSERT INTO tblStatus (StatusID, Name) VALUES (1, 'In Progress');
INSERT INTO tblStatus (StatusID, Name) VALUES (2, 'Queued For Processing');
INSERT INTO tblStatus (StatusID, Name) VALUES (3, 'Invalid Schedule Item');
INSERT INTO tblStatus (StatusID, Name) VALUES (4, 'Completed With Warnings');
INSERT INTO tblRulesVersion (RulesVersionID, Name) VALUES (4, 'Rules version 4');
INSERT INTO tblPermArch (PermArchID, Name) VALUES (1, 'Local');
INSERT INTO tblCBMVersion (CBMVersionID, Description, ExecutableFileName, ExecutablePath, Name, Type, Version) VALUES (1, 'CBM engine', 'CBM.exe', 'Admin\Executables', 'CBM', 'Standard', '1');
INSERT INTO tblMakelistVersion (MakelistVersionID, Description, ExecutableFileName, ExecutablePath, Name, Type, Version) VALUES (1, 'Makelist', 'Makelist.exe', 'Admin\Executables', 'Makelist', 'Standard', '1');
INSERT INTO tblAdminBoundaryDefault (AdminBoundaryID, AdminBoundaryName, HardwoodStumpProportion, HardwoodTopProportion, SoftwoodStumpProportion, SoftwoodTopProportion) VALUES (1, 'Admin Boundary 1', 0.1, 0.1, 0.1, 0.1);
INSERT INTO tblAdminBoundaryDefault (AdminBoundaryID, AdminBoundaryName, HardwoodStumpProportion, HardwoodTopProportion, SoftwoodStumpProportion, SoftwoodTopProportion) VALUES (2, 'Admin Boundary 2', 0.1, 0.1, 0.1, 0.1);
INSERT INTO tblEcoBoundaryDefault (EcoBoundaryID, EcoBoundaryName, AverageAge, AverageDOM, DecayMult, HardwoodBranchSnagToDOM, HardwoodBranchTurnOverRate, HardwoodFoliageFallRate, HardwoodStemSnagToDOM, SoftwoodBranchSnagToDOM, SoftwoodBranchTurnOverRate, SoftwoodFoliageFallRate, SoftwoodStemSnagToDOM, StemAnnualTurnOverRate) VALUES (1, 'Eco Boundary 1', 100, 0, 1, 0.1, 0.04, 0.95, 0.032, 0.1, 0.04, 0.1, 0.032, 0.008);
INSERT INTO tblEcoBoundaryDefault (EcoBoundaryID, EcoBoundaryName, AverageAge, AverageDOM, DecayMult, HardwoodBranchSnagToDOM, HardwoodBranchTurnOverRate, HardwoodFoliageFallRate, HardwoodStemSnagToDOM, SoftwoodBranchSnagToDOM, SoftwoodBranchTurnOverRate, SoftwoodFoliageFallRate, SoftwoodStemSnagToDOM, StemAnnualTurnOverRate) VALUES (2, 'Eco Boundary 2', 120, 0, 1, 0.1, 0.04, 0.95, 0.032, 0.1, 0.04, 0.1, 0.032, 0.008);
INSERT INTO tblSPUDefault (SPUID, SPUDefaultID, AdminBoundaryID, EcoBoundaryID) VALUES (1, 1, 1, 1);
INSERT INTO tblSPUDefault (SPUID, SPUDefaultID, AdminBoundaryID, EcoBoundaryID) VALUES (2, 2, 1, 2);
INSERT INTO tblSPUDefault (SPUID, SPUDefaultID, AdminBoundaryID, EcoBoundaryID) VALUES (3, 3, 2, 2);
INSERT INTO tblCompilationScenarioLookupDefault (SPUDefaultID, AdminBoundaryID) VALUES (1, 1);
INSERT INTO tblCompilationScenarioLookupDefault (SPUDefaultID, AdminBoundaryID) VALUES (2, 1);
INSERT INTO tblCompilationScenarioLookupDefault (SPUDefaultID, AdminBoundaryID) VALUES (3, 2);
INSERT INTO tblClimateDefault (DefaultSPUID, Year, MeanAnnualTemp, MeanAnnualPrecip) VALUES (1, 1980, 2.0, 500.0);
INSERT INTO tblClimateDefault (DefaultSPUID, Year, MeanAnnualTemp, MeanAnnualPrecip) VALUES (1, 1981, 2.0, 500.0);
INSERT INTO tblClimateDefault (DefaultSPUID, Year, MeanAnnualTemp, MeanAnnualPrecip) VALUES (2, 1980, 2.0, 500.0);
INSERT INTO tblClimateDefault (DefaultSPUID, Year, MeanAnnualTemp, MeanAnnualPrecip) VALUES (2, 1981, 2.0, 500.0);
INSERT INTO tblClimateDefault (DefaultSPUID, Year, MeanAnnualTemp, MeanAnnualPrecip) VALUES (3, 1980, 0.5, 500.0);
INSERT INTO tblClimateDefault (DefaultSPUID, Year, MeanAnnualTemp, MeanAnnualPrecip) VALUES (3, 1981, 0.5, 500.0);
INSERT INTO tblClimateEffectsDefault (GrowthIntercept, GrowthSlope, PrecipOnFireIntercept, PrecipOnFireSlope, PrecipOnInsectsIntercept, PrecipOnInsectsSlope, TempOnFireIntercept, TempOnFireSlope, TempOnInsectsIntercept, TempOnInsectsSlope) VALUES (1.0, 0.0, 1.0, 0.0, 1.0, 0.0, 1.0, 0.0, 1.0, 0.0);
INSERT INTO tblForestTypeDefault (ForestTypeID, Name) VALUES (1, 'Softwood');
INSERT INTO tblForestTypeDefault (ForestTypeID, Name) VALUES (2, 'Hardwood');
INSERT INTO tblGenusTypeDefault (GenusID, Name) VALUES (1, 'Softwood genus');
INSERT INTO tblGenusTypeDefault (GenusID, Name) VALUES (2, 'Hardwood genus');
INSERT INTO tblGenusTypeDefault (GenusID, Name) VALUES (3, 'Spruce');
INSERT INTO tblGenusTypeDefault (GenusID, Name) VALUES (4, 'Pine');
INSERT INTO tblGenusTypeDefault (GenusID, Name) VALUES (5, 'Poplar');
INSERT INTO tblSpeciesTypeDefault (SpeciesTypeID, SpeciesTypeName, ForestTypeID, GenusID, CanFI_Code, BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, SlopeRootToTotal) VALUES (1, 'Softwood', 1, 1, 1, 0.25, 0.02, 0.072, 0.354, 1.0, 0.222, 0.0);
INSERT INTO tblSpeciesTypeDefault (SpeciesTypeID, SpeciesTypeName, ForestTypeID, GenusID, CanFI_Code, BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, SlopeRootToTotal) VALUES (2, 'Hardwood', 2, 2, 2, 0.25, 0.02, 0.072, 0.354, 1.0, 0.146, 0.0);
INSERT INTO tblSpeciesTypeDefault (SpeciesTypeID, SpeciesTypeName, ForestTypeID, GenusID, CanFI_Code, BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, SlopeRootToTotal) VALUES (3, 'Spruce', 1, 3, 3, 0.25, 0.02, 0.072, 0.354, 1.0, 0.222, 0.0);
INSERT INTO tblSpeciesTypeDefault (SpeciesTypeID, SpeciesTypeName, ForestTypeID, GenusID, CanFI_Code, BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, SlopeRootToTotal) VALUES (4, 'Pine', 1, 4, 4, 0.25, 0.02, 0.072, 0.354, 1.0, 0.222, 0.0);
INSERT INTO tblSpeciesTypeDefault (SpeciesTypeID, SpeciesTypeName, ForestTypeID, GenusID, CanFI_Code, BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, SlopeRootToTotal) VALUES (5, 'Aspen', 2, 5, 5, 0.25, 0.02, 0.072, 0.354, 1.0, 0.146, 0.0);
INSERT INTO tblDisturbanceTypeDefault (DistTypeID, DistTypeName, Description, IsMultiYear, IsStandReplacing, MultiYearCount, OnOffSwitch) VALUES (1, 'Wildfire', 'Stand-replacing wildfire', 0, 1, 0, 1);
INSERT INTO tblDisturbanceTypeDefault (DistTypeID, DistTypeName, Description, IsMultiYear, IsStandReplacing, MultiYearCount, OnOffSwitch) VALUES (2, 'Clearcut harvesting', 'Clearcut harvesting with products removed', 0, 1, 0, 1);
INSERT INTO tblDisturbanceTypeDefault (DistTypeID, DistTypeName, Description, IsMultiYear, IsStandReplacing, MultiYearCount, OnOffSwitch) VALUES (3, 'Insect defoliation', 'Partial loss of foliage to insects', 0, 0, 0, 1);
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 1, 'Softwood Merchantable');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 2, 'Softwood Foliage');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 3, 'Softwood Other');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 4, 'Softwood Submerchantable');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 5, 'Softwood Coarse Roots');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 6, 'Softwood Fine Roots');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 7, 'Hardwood Merchantable');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 8, 'Hardwood Foliage');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 9, 'Hardwood Other');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 10, 'Hardwood Submerchantable');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 11, 'Hardwood Coarse Roots');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 12, 'Hardwood Fine Roots');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 13, 'Above Ground Very Fast Soil');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 14, 'Below Ground Very Fast Soil');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 15, 'Above Ground Fast Soil');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 16, 'Below Ground Fast Soil');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 17, 'Medium Soil');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 18, 'Above Ground Slow Soil');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 19, 'Below Ground Slow Soil');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 20, 'Softwood Stem Snag');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 21, 'Softwood Branch Snag');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 22, 'Hardwood Stem Snag');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 23, 'Hardwood Branch Snag');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 24, 'Black Carbon');
INSERT INTO tblSourceName (DMStructureID, Row, Description) VALUES (2, 25, 'Peat');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 1, 'Softwood Merchantable');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 2, 'Softwood Foliage');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 3, 'Softwood Other');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 4, 'Softwood Submerchantable');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 5, 'Softwood Coarse Roots');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 6, 'Softwood Fine Roots');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 7, 'Hardwood Merchantable');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 8, 'Hardwood Foliage');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 9, 'Hardwood Other');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 10, 'Hardwood Submerchantable');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 11, 'Hardwood Coarse Roots');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 12, 'Hardwood Fine Roots');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 13, 'Above Ground Very Fast Soil');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 14, 'Below Ground Very Fast Soil');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 15, 'Above Ground Fast Soil');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 16, 'Below Ground Fast Soil');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 17, 'Medium Soil');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 18, 'Above Ground Slow Soil');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 19, 'Below Ground Slow Soil');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 20, 'Softwood Stem Snag');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 21, 'Softwood Branch Snag');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 22, 'Hardwood Stem Snag');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 23, 'Hardwood Branch Snag');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 24, 'Black Carbon');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 25, 'Peat');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 26, 'CO2');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 27, 'CH4');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 28, 'CO');
INSERT INTO tblSinkName (DMStructureID, Column, Description) VALUES (2, 29, 'Products');
INSERT INTO tblDM (DMID, Name, Description, DMStructureID) VALUES (1, 'Wildfire', 'Foliage burnt, stems to snags', 2);
INSERT INTO tblDM (DMID, Name, Description, DMStructureID) VALUES (2, 'Clearcut harvesting', 'Stems to products, foliage to soil', 2);
INSERT INTO tblDM (DMID, Name, Description, DMStructureID) VALUES (3, 'Insect defoliation', 'Half of the foliage to soil', 2);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 1, 20, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 2, 26, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 3, 3, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 4, 4, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 5, 5, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 6, 6, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 7, 22, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 8, 26, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 9, 9, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 10, 10, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 11, 11, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 12, 12, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 13, 13, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 14, 14, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 15, 15, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 16, 16, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 17, 17, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 18, 18, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 19, 19, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 20, 20, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 21, 21, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 22, 22, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 23, 23, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 24, 24, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (1, 25, 25, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 1, 29, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 2, 13, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 3, 3, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 4, 4, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 5, 5, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 6, 6, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 7, 29, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 8, 13, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 9, 9, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 10, 10, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 11, 11, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 12, 12, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 13, 13, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 14, 14, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 15, 15, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 16, 16, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 17, 17, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 18, 18, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 19, 19, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 20, 20, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 21, 21, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 22, 22, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 23, 23, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 24, 24, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (2, 25, 25, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 1, 1, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 2, 2, 0.5);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 2, 13, 0.5);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 3, 3, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 4, 4, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 5, 5, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 6, 6, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 7, 7, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 8, 8, 0.5);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 8, 13, 0.5);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 9, 9, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 10, 10, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 11, 11, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 12, 12, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 13, 13, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 14, 14, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 15, 15, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 16, 16, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 17, 17, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 18, 18, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 19, 19, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 20, 20, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 21, 21, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 22, 22, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 23, 23, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 24, 24, 1.0);
INSERT INTO tblDMValuesLookup (DMID, DMRow, DMColumn, Proportion) VALUES (3, 25, 25, 1.0);
INSERT INTO tblDMAssociationSPUDefault (DefaultDisturbanceTypeID, SPUID, AnnualOrder, DMID, Name, Description) VALUES (1, 1, 1, 1, 'Wildfire', 'Wildfire in spatial unit 1');
INSERT INTO tblDMAssociationSPUDefault (DefaultDisturbanceTypeID, SPUID, AnnualOrder, DMID, Name, Description) VALUES (1, 2, 1, 1, 'Wildfire', 'Wildfire in spatial unit 2');
INSERT INTO tblDMAssociationSPUDefault (DefaultDisturbanceTypeID, SPUID, AnnualOrder, DMID, Name, Description) VALUES (1, 3, 1, 1, 'Wildfire', 'Wildfire in spatial unit 3');
INSERT INTO tblDMAssociationDefault (DefaultDisturbanceTypeID, DefaultEcoBoundaryID, AnnualOrder, DMID, Name, Description) VALUES (2, 1, 1, 2, 'Clearcut harvesting', 'Clearcut harvesting in eco boundary 1');
INSERT INTO tblDMAssociationDefault (DefaultDisturbanceTypeID, DefaultEcoBoundaryID, AnnualOrder, DMID, Name, Description) VALUES (2, 2, 1, 2, 'Clearcut harvesting', 'Clearcut harvesting in eco boundary 2');
INSERT INTO tblDMAssociationDefault (DefaultDisturbanceTypeID, DefaultEcoBoundaryID, AnnualOrder, DMID, Name, Description) VALUES (3, 1, 1, 3, 'Insect defoliation', 'Insect defoliation in eco boundary 1');
INSERT INTO tblDMAssociationDefault (DefaultDisturbanceTypeID, DefaultEcoBoundaryID, AnnualOrder, DMID, Name, Description) VALUES (3, 2, 1, 3, 'Insect defoliation', 'Insect defoliation in eco boundary 2');
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (0, 1.0, 1.0, 0.355, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (1, 1.0, 1.0, 0.5, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (2, 1.0, 1.0, 0.1435, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (3, 1.0, 1.0, 0.1435, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (4, 1.0, 1.0, 0.0374, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (5, 1.0, 1.0, 0.015, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (6, 1.0, 1.0, 0.0033, 1.0, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (7, 1.0, 1.0, 0.0187, 1.0, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (8, 1.0, 1.0, 0.0718, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (9, 1.0, 1.0, 0.0187, 0.83, 2.0, 10.0);
INSERT INTO tblDOMParametersDefault (SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp) VALUES (10, 1.0, 1.0, 0.0718, 0.83, 2.0, 10.0);
INSERT INTO tblPeatDefault (SoilPoolID, AnnualCarbonAddition, AnnualCarbonLossRate) VALUES (12, 0.0, 0.0);
INSERT INTO tblUNFCCCLandClass (UNFCCCLandClassID, Name) VALUES (0, 'Forest land remaining forest land');
INSERT INTO tblUNFCCCLandClass (UNFCCCLandClassID, Name) VALUES (1, 'Cropland');
INSERT INTO tblUNFCCCLandClass (UNFCCCLandClassID, Name) VALUES (2, 'Grassland');
INSERT INTO tblUNFCCCLandClass (UNFCCCLandClassID, Name) VALUES (3, 'Wetlands');
INSERT INTO tblUNFCCCLandClass (UNFCCCLandClassID, Name) VALUES (4, 'Settlements');
INSERT INTO tblUNFCCCLandClass (UNFCCCLandClassID, Name) VALUES (5, 'Other land');
INSERT INTO tblUNFCCCLandClass (UNFCCCLandClassID, Name) VALUES (6, 'Land converted to forest land');
INSERT INTO tblAfforestationPreTypeDefault (PreTypeID, Name, Description) VALUES (1, 'Grassland', 'Grassland before afforestation');
INSERT INTO tblAfforestationPreTypeDefault (PreTypeID, Name, Description) VALUES (2, 'Cropland', 'Cropland before afforestation');
INSERT INTO tblSVLAttributesDefaultAfforestation (AdminBoundaryID, EcoBoundaryID, PreTypeID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon) VALUES (1, 1, 1, 0.5, 1.0, 1.0, 2.0, 5.0, 20.0, 40.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0);
INSERT INTO tblSVLAttributesDefaultAfforestation (AdminBoundaryID, EcoBoundaryID, PreTypeID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon) VALUES (1, 1, 2, 0.5, 1.0, 1.0, 2.0, 5.0, 20.0, 40.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0);
INSERT INTO tblSVLAttributesDefaultAfforestation (AdminBoundaryID, EcoBoundaryID, PreTypeID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon) VALUES (1, 2, 1, 0.5, 1.0, 1.0, 2.0, 5.0, 20.0, 40.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0);
INSERT INTO tblSVLAttributesDefaultAfforestation (AdminBoundaryID, EcoBoundaryID, PreTypeID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon) VALUES (1, 2, 2, 0.5, 1.0, 1.0, 2.0, 5.0, 20.0, 40.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0);
INSERT INTO tblSVLAttributesDefaultAfforestation (AdminBoundaryID, EcoBoundaryID, PreTypeID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon) VALUES (2, 2, 1, 0.5, 1.0, 1.0, 2.0, 5.0, 20.0, 40.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0);
INSERT INTO tblSVLAttributesDefaultAfforestation (AdminBoundaryID, EcoBoundaryID, PreTypeID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon) VALUES (2, 2, 2, 0.5, 1.0, 1.0, 2.0, 5.0, 20.0, 40.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0);
INSERT INTO tblBiomassComponent (BiomassID, BiomassComponentName) VALUES (1, 'Merchantable');
INSERT INTO tblBiomassComponent (BiomassID, BiomassComponentName) VALUES (2, 'Foliage');
INSERT INTO tblBiomassComponent (BiomassID, BiomassComponentName) VALUES (3, 'Other');
INSERT INTO tblBiomassComponent (BiomassID, BiomassComponentName) VALUES (4, 'Coarse roots');
INSERT INTO tblBiomassComponent (BiomassID, BiomassComponentName) VALUES (5, 'Fine roots');
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (1, 1, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (1, 0, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (2, 1, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (2, 0, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (3, 1, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (3, 0, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (4, 1, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (4, 0, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (5, 1, 0.5);
INSERT INTO tblBiomassToCarbonDefault (BiomassID, Softwood, Multiplier) VALUES (5, 0, 0.5);
INSERT INTO tblOldToNewDistTypeMapping (OldDistTypeID, NewDistTypeID) VALUES (1, 1);
INSERT INTO tblOldToNewDistTypeMapping (OldDistTypeID, NewDistTypeID) VALUES (2, 2);
INSERT INTO tblOldToNewDistTypeMapping (OldDistTypeID, NewDistTypeID) VALUES (3, 3);
INSERT INTO tblNewDefaultSPUIDLookup (OldDefaultSPUID, NewDefaultSPUID) VALUES (1, 1);
INSERT INTO tblNewDefaultSPUIDLookup (OldDefaultSPUID, NewDefaultSPUID) VALUES (2, 2);
INSERT INTO tblNewDefaultSPUIDLookup (OldDefaultSPUID, NewDefaultSPUID) VALUES (3, 3);
INSERT INTO tblBioTotalStemwoodForestTypeDefault (DefaultSPUID, DefaultForestTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop) VALUES (1, 1, 0.5, 0.9, 1.0, 0.9, 1.0, 1.5, 1.0, 0.9, 1.0, 1.5, -1.0, 0.0, -0.5, -1.0, 0.0, -0.5, -1.5, 0.0, -0.5, 0.0, 500.0, 0.7, 0.8, 0.1, 0.1, 0.1, 0.08, 0.1, 0.02);
INSERT INTO tblBioTotalStemwoodForestTypeDefault (DefaultSPUID, DefaultForestTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop) VALUES (1, 2, 0.5, 0.9, 1.0, 0.9, 1.0, 1.5, 1.0, 0.9, 1.0, 1.5, -1.0, 0.0, -0.5, -1.0, 0.0, -0.5, -1.5, 0.0, -0.5, 0.0, 500.0, 0.7, 0.8, 0.1, 0.1, 0.1, 0.08, 0.1, 0.02);
INSERT INTO tblBioTotalStemwoodForestTypeDefault (DefaultSPUID, DefaultForestTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop) VALUES (2, 1, 0.5, 0.9, 1.0, 0.9, 1.0, 1.5, 1.0, 0.9, 1.0, 1.5, -1.0, 0.0, -0.5, -1.0, 0.0, -0.5, -1.5, 0.0, -0.5, 0.0, 500.0, 0.7, 0.8, 0.1, 0.1, 0.1, 0.08, 0.1, 0.02);
INSERT INTO tblBioTotalStemwoodForestTypeDefault (DefaultSPUID, DefaultForestTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop) VALUES (2, 2, 0.5, 0.9, 1.0, 0.9, 1.0, 1.5, 1.0, 0.9, 1.0, 1.5, -1.0, 0.0, -0.5, -1.0, 0.0, -0.5, -1.5, 0.0, -0.5, 0.0, 500.0, 0.7, 0.8, 0.1, 0.1, 0.1, 0.08, 0.1, 0.02);
INSERT INTO tblBioTotalStemwoodForestTypeDefault (DefaultSPUID, DefaultForestTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop) VALUES (3, 1, 0.5, 0.9, 1.0, 0.9, 1.0, 1.5, 1.0, 0.9, 1.0, 1.5, -1.0, 0.0, -0.5, -1.0, 0.0, -0.5, -1.5, 0.0, -0.5, 0.0, 500.0, 0.7, 0.8, 0.1, 0.1, 0.1, 0.08, 0.1, 0.02);
INSERT INTO tblBioTotalStemwoodForestTypeDefault (DefaultSPUID, DefaultForestTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop) VALUES (3, 2, 0.5, 0.9, 1.0, 0.9, 1.0, 1.5, 1.0, 0.9, 1.0, 1.5, -1.0, 0.0, -0.5, -1.0, 0.0, -0.5, -1.5, 0.0, -0.5, 0.0, 500.0, 0.7, 0.8, 0.1, 0.1, 0.1, 0.08, 0.1, 0.02);
INSERT INTO tblBioTotalStemwoodSpeciesTypeDefault (DefaultSPUID, DefaultSpeciesTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop) SELECT DefaultSPUID, DefaultForestTypeID, A, B, a_nonmerch, b_nonmerch, k_nonmerch, cap_nonmerch, a_sap, b_sap, k_sap, cap_sap, a1, a2, a3, b1, b2, b3, c1, c2, c3, min_volume, max_volume, low_stemwood_prop, high_stemwood_prop, low_stembark_prop, high_stembark_prop, low_branches_prop, high_branches_prop, low_foliage_prop, high_foliage_prop FROM tblBioTotalStemwoodForestTypeDefault;
INSERT INTO tblRecSourceRule (RecSourceRuleID, RuleVersionID, FileNamePattern, ParentTableName, LinesPerTextFileRec, NumCRLFsBetweenRecs, FirstIndexOfClassifierValueID) VALUES (1, 4, 'ageind.out', 'tblAgeIndicators', 1, 0, 4);
INSERT INTO tblRecSourceRule (RecSourceRuleID, RuleVersionID, FileNamePattern, ParentTableName, LinesPerTextFileRec, NumCRLFsBetweenRecs, FirstIndexOfClassifierValueID) VALUES (2, 4, 'poolind.out', 'tblPoolIndicators', 1, 0, 3);
INSERT INTO tblRecSourceRule (RecSourceRuleID, RuleVersionID, FileNamePattern, ParentTableName, LinesPerTextFileRec, NumCRLFsBetweenRecs, FirstIndexOfClassifierValueID) VALUES (3, 4, 'fluxind.out', 'tblFluxIndicators_temp', 1, 0, 4);
INSERT INTO tblRecSourceRule (RecSourceRuleID, RuleVersionID, FileNamePattern, ParentTableName, LinesPerTextFileRec, NumCRLFsBetweenRecs, FirstIndexOfClassifierValueID) VALUES (4, 4, 'distinds.out', 'tblDistIndicators_temp', 1, 0, 4);
INSERT INTO tblRecSourceRule (RecSourceRuleID, RuleVersionID, FileNamePattern, ParentTableName, LinesPerTextFileRec, NumCRLFsBetweenRecs, FirstIndexOfClassifierValueID) VALUES (5, 4, 'nodist.fil', 'tblDistNotRealized', 1, 0, NULL);
INSERT INTO tblRecSourceRule (RecSourceRuleID, RuleVersionID, FileNamePattern, ParentTableName, LinesPerTextFileRec, NumCRLFsBetweenRecs, FirstIndexOfClassifierValueID) VALUES (6, 4, 'NIROutput.txt', 'tblNIRSpecialOutput', 1, 0, NULL);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (1, 1, 1, 1, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (2, 1, 2, 2, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (3, 1, 3, 3, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (4, 1, 14, 5, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (5, 1, 15, 6, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (6, 1, 16, 7, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (7, 1, 17, 8, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (8, 1, 18, 9, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (9, 1, 19, 10, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (10, 1, 20, 11, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (11, 1, 21, 12, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (12, 1, 22, 13, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (13, 1, 23, 14, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (14, 2, 1, 1, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (15, 2, 2, 2, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (16, 2, 13, 17, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (17, 2, 14, 18, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (18, 2, 15, 19, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (19, 2, 16, 20, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (20, 2, 17, 21, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (21, 2, 18, 22, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (22, 2, 19, 23, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (23, 2, 20, 24, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (24, 2, 21, 25, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (25, 2, 22, 26, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (26, 2, 23, 27, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (27, 2, 24, 28, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (28, 2, 25, 29, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (29, 2, 26, 30, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (30, 2, 27, 31, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (31, 2, 28, 32, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (32, 2, 29, 33, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (33, 2, 30, 34, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (34, 2, 31, 4, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (35, 2, 32, 5, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (36, 2, 33, 6, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (37, 2, 34, 7, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (38, 2, 35, 8, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (39, 2, 36, 9, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (40, 2, 37, 10, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (41, 2, 38, 11, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (42, 2, 39, 12, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (43, 2, 40, 13, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (44, 2, 41, 14, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (45, 2, 42, 15, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (46, 2, 43, 16, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (47, 6, 0, 1, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (48, 6, 1, 2, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (49, 6, 2, 3, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (50, 6, 3, 4, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (51, 6, 4, 5, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (52, 6, 5, 6, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (53, 6, 6, 7, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (54, 6, 7, 8, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (55, 6, 8, 9, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (56, 6, 9, 10, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (57, 6, 10, 11, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (58, 6, 11, 12, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (59, 6, 12, 13, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (60, 6, 13, 14, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (61, 6, 14, 15, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (62, 6, 15, 16, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (63, 6, 16, 17, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (64, 6, 17, 18, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (65, 6, 18, 19, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (66, 6, 19, 20, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (67, 6, 20, 21, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (68, 6, 21, 22, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (69, 6, 22, 23, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (70, 6, 23, 24, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (71, 6, 24, 25, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (72, 6, 25, 26, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (73, 6, 26, 27, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (74, 6, 27, 28, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (75, 6, 28, 29, 0);
INSERT INTO tblColumnMapping (ColumnMappingID, RecSourceRuleID, ArrayElementID, DestinationFieldID, IsChildTableField) VALUES (76, 6, 29, 30, 0);
INSERT INTO tblInputTable4RRDBTable (MappingID, RulesVersionID, TableNameInPreDB, TableNameInPostDB) VALUES (1, 4, 'tblClassifiers', 'tblUserDefdClasses');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (1, 'ClassifierID', 'UserDefdClassID');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (1, 'Name', 'ClassDesc');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (1, 'RepdOrderDist', 'RepdOrderDist');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (1, 'RepdOrderInd', 'RepdOrderInd');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (1, 'RepdOrderSVOs', 'RepdOrderSVOs');
INSERT INTO tblInputTable4RRDBTable (MappingID, RulesVersionID, TableNameInPreDB, TableNameInPostDB) VALUES (2, 4, 'tblClassifierValues', 'tblUserDefdSubclasses');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (2, 'ClassifierID', 'UserDefdClassID');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (2, 'ClassifierValueID', 'UserDefdSubclassID');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (2, 'Name', 'UserDefdSubClassName');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (2, 'Description', 'Description');
INSERT INTO tblInputTable4RRDBTable (MappingID, RulesVersionID, TableNameInPreDB, TableNameInPostDB) VALUES (3, 4, 'tblClassifierSets', 'tblUserDefdClassSets');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (3, 'ClassifierSetID', 'UserDefdClassSetID');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (3, 'Name', 'Name');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (3, 'HasGrowthCurve', 'HasGrowthCurve');
INSERT INTO tblInputTable4RRDBTable (MappingID, RulesVersionID, TableNameInPreDB, TableNameInPostDB) VALUES (4, 4, 'tblClassifierSetValues', 'tblUserDefdClassSetValues');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (4, 'ClassifierSetID', 'UserDefdClassSetID');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (4, 'ClassifierID', 'UserDefdClassID');
INSERT INTO tblInput2OutputColMapping (MappingID, SourceColName, DestinationColName) VALUES (4, 'ClassifierValueID', 'UserDefdSubclassID');
