-- Results DB template (RRDB_TemplateV4.mdb): the tables the results loaders (041 by the archive's rules, 021 by position) fill and the result views (042) read, with the table index 041 reads.
CREATE TABLE tblAgeIndicators (
  [AgeIndID] INTEGER PRIMARY KEY,
  [TimeStep] INTEGER,
  [SPUID] INTEGER,
  [AgeClassID] INTEGER,
  [UserDefdClassSetID] INTEGER,
  [LandClassID] INTEGER,
  [kf2] INTEGER,
  [kf3] INTEGER,
  [kf4] INTEGER,
  [kf5] INTEGER,
  [kf6] INTEGER,
  [Area] DOUBLE,
  [Biomass] DOUBLE,
  [DOM] DOUBLE,
  [Total] DOUBLE
);
CREATE TABLE tblPoolIndicators (
  [PoolIndID] INTEGER PRIMARY KEY,
  [TimeStep] INTEGER,
  [SPUID] INTEGER,
  [UserDefdClassSetID] INTEGER,
  [VFastAG] DOUBLE,
  [VFastBG] DOUBLE,
  [FastAG] DOUBLE,
  [FastBG] DOUBLE,
  [Medium] DOUBLE,
  [SlowAG] DOUBLE,
  [SlowBG] DOUBLE,
  [SWStemSnag] DOUBLE,
  [SWBranchSnag] DOUBLE,
  [HWStemSnag] DOUBLE,
  [HWBranchSnag] DOUBLE,
  [BlackCarbon] DOUBLE,
  [Peat] DOUBLE,
  [LandClassID] INTEGER,
  [kf2] INTEGER,
  [kf3] INTEGER,
  [kf4] INTEGER,
  [kf5] INTEGER,
  [kf6] INTEGER,
  [SW_Merch] DOUBLE,
  [SW_Foliage] DOUBLE,
  [SW_Other] DOUBLE,
  [SW_SubMerch] DOUBLE,
  [SW_Coarse] DOUBLE,
  [SW_Fine] DOUBLE,
  [HW_Merch] DOUBLE,
  [HW_Foliage] DOUBLE,
  [HW_Other] DOUBLE,
  [HW_SubMerch] DOUBLE,
  [HW_Coarse] DOUBLE,
  [HW_Fine] DOUBLE
);
CREATE TABLE tblFluxIndicators (
  [FluxIndicatorID] INTEGER PRIMARY KEY,
  [TimeStep] INTEGER,
  [DistTypeID] INTEGER,
  [SPUID] INTEGER,
  [UserDefdClassSetID] INTEGER,
  [CO2Production] DOUBLE,
  [CH4Production] DOUBLE,
  [COProduction] DOUBLE,
  [BioCO2Emission] DOUBLE,
  [BioCH4Emission] DOUBLE,
  [BioCOEmission] DOUBLE,
  [DOMCO2Emission] DOUBLE,
  [DOMCH4Emssion] DOUBLE,
  [DOMCOEmission] DOUBLE,
  [SoftProduction] DOUBLE,
  [HardProduction] DOUBLE,
  [DOMProduction] DOUBLE,
  [DeltaBiomass_AG] DOUBLE,
  [DeltaBiomass_BG] DOUBLE,
  [DeltaDOM] DOUBLE,
  [BiomassToSoil] DOUBLE,
  [MerchLitterInput] DOUBLE,
  [FolLitterInput] DOUBLE,
  [OthLitterInput] DOUBLE,
  [SubMerchLitterInput] DOUBLE,
  [CoarseLitterInput] DOUBLE,
  [FineLitterInput] DOUBLE,
  [VFastAGToAir] DOUBLE,
  [VFastBGToAir] DOUBLE,
  [FastAGToAir] DOUBLE,
  [FastBGToAir] DOUBLE,
  [MediumToAir] DOUBLE,
  [SlowAGToAir] DOUBLE,
  [SlowBGToAir] DOUBLE,
  [SWStemSnagToAir] DOUBLE,
  [SWBranchSnagToAir] DOUBLE,
  [HWStemSnagToAir] DOUBLE,
  [HWBranchSnagToAir] DOUBLE,
  [BlackCarbonToAir] DOUBLE,
  [PeatToAir] DOUBLE,
  [LandClassID] INTEGER,
  [kf2] INTEGER,
  [kf3] INTEGER,
  [kf4] INTEGER,
  [kf5] INTEGER,
  [kf6] INTEGER,
  [MerchToAir] DOUBLE,
  [FolToAir] DOUBLE,
  [OthToAir] DOUBLE,
  [SubMerchToAir] DOUBLE,
  [CoarseToAir] DOUBLE,
  [FineToAir] DOUBLE,
  [GrossGrowth_AG] DOUBLE,
  [GrossGrowth_BG] DOUBLE
);
CREATE TABLE tblFluxIndicators_temp (
  [FluxIndicatorID] INTEGER PRIMARY KEY,
  [TimeStep] INTEGER,
  [DistTypeID] INTEGER,
  [SPUID] INTEGER,
  [UserDefdClassSetID] INTEGER,
  [CO2Production] DOUBLE,
  [CH4Production] DOUBLE,
  [COProduction] DOUBLE,
  [BioCO2Emission] DOUBLE,
  [BioCH4Emission] DOUBLE,
  [BioCOEmission] DOUBLE,
  [DOMCO2Emission] DOUBLE,
  [DOMCH4Emssion] DOUBLE,
  [DOMCOEmission] DOUBLE,
  [SoftProduction] DOUBLE,
  [HardProduction] DOUBLE,
  [DOMProduction] DOUBLE,
  [DeltaBiomass_AG] DOUBLE,
  [DeltaBiomass_BG] DOUBLE,
  [DeltaDOM] DOUBLE,
  [BiomassToSoil] DOUBLE,
  [MerchLitterInput] DOUBLE,
  [FolLitterInput] DOUBLE,
  [OthLitterInput] DOUBLE,
  [SubMerchLitterInput] DOUBLE,
  [CoarseLitterInput] DOUBLE,
  [FineLitterInput] DOUBLE,
  [VFastAGToAir] DOUBLE,
  [VFastBGToAir] DOUBLE,
  [FastAGToAir] DOUBLE,
  [FastBGToAir] DOUBLE,
  [MediumToAir] DOUBLE,
  [SlowAGToAir] DOUBLE,
  [SlowBGToAir] DOUBLE,
  [SWStemSnagToAir] DOUBLE,
  [SWBranchSnagToAir] DOUBLE,
  [HWStemSnagToAir] DOUBLE,
  [HWBranchSnagToAir] DOUBLE,
  [BlackCarbonToAir] DOUBLE,
  [PeatToAir] DOUBLE,
  [LandClassID] INTEGER,
  [kf2] INTEGER,
  [kf3] INTEGER,
  [kf4] INTEGER,
  [kf5] INTEGER,
  [kf6] INTEGER,
  [MerchToAir] DOUBLE,
  [FolToAir] DOUBLE,
  [OthToAir] DOUBLE,
  [SubMerchToAir] DOUBLE,
  [CoarseToAir] DOUBLE,
  [FineToAir] DOUBLE,
  [GrossGrowth_AG] DOUBLE,
  [GrossGrowth_BG] DOUBLE
);
CREATE TABLE tblDistIndicators (
  [DistIndID] INTEGER PRIMARY KEY,
  [SPUID] INTEGER,
  [DistTypeID] INTEGER,
  [TimeStep] INTEGER,
  [UserDefdClassSetID] INTEGER,
  [LandClassID] INTEGER,
  [kf2] INTEGER,
  [kf3] INTEGER,
  [kf4] INTEGER,
  [kf5] INTEGER,
  [kf6] INTEGER,
  [DistArea] DOUBLE,
  [DistProduct] DOUBLE
);
CREATE TABLE tblDistIndicators_temp (
  [DistIndID] INTEGER PRIMARY KEY,
  [SPUID] INTEGER,
  [DistTypeID] INTEGER,
  [TimeStep] INTEGER,
  [UserDefdClassSetID] INTEGER,
  [LandClassID] INTEGER,
  [kf2] INTEGER,
  [kf3] INTEGER,
  [kf4] INTEGER,
  [kf5] INTEGER,
  [kf6] INTEGER,
  [DistArea] DOUBLE,
  [DistProduct] DOUBLE
);
CREATE TABLE tblDistNotRealized (
  [TimeStep] INTEGER,
  [DistTypeID] INTEGER,
  [DistGrouopID] INTEGER,
  [UndistArea] DOUBLE
);
CREATE TABLE tblNIRSpecialOutput (
  [NIRSpecialOutputID] INTEGER PRIMARY KEY,
  [TimeStep] INTEGER,
  [SPUID] INTEGER,
  [Area] DOUBLE,
  [Biomass] DOUBLE,
  [DOM] DOUBLE,
  [SW_Merch] DOUBLE,
  [SW_Foliage] DOUBLE,
  [SW_Other] DOUBLE,
  [SW_SubMerch] DOUBLE,
  [SW_Coarse] DOUBLE,
  [SW_Fine] DOUBLE,
  [HW_Merch] DOUBLE,
  [HW_Foliage] DOUBLE,
  [HW_Other] DOUBLE,
  [HW_SubMerch] DOUBLE,
  [HW_Coarse] DOUBLE,
  [HW_Fine] DOUBLE,
  [VFastAG] DOUBLE,
  [VFastBG] DOUBLE,
  [FastAG] DOUBLE,
  [FastBG] DOUBLE,
  [Medium] DOUBLE,
  [SlowAG] DOUBLE,
  [SlowBG] DOUBLE,
  [SWStemSnag] DOUBLE,
  [SWBranchSnag] DOUBLE,
  [HWStemSnag] DOUBLE,
  [HWBranchSnag] DOUBLE,
  [BlackCarbon] DOUBLE,
  [Peat] DOUBLE
);
CREATE TABLE tblRunID (
  [RunID] INTEGER
);
CREATE TABLE tblTimeStep (
  [YearsInTimeStep] INTEGER
);
CREATE TABLE tblNumOfYearsInTimeStep (
  [NumOfYearsInTimeStep] INTEGER
);
CREATE TABLE tblDisturbanceGroup (
  [SPUID] INTEGER,
  [DistTypeID] INTEGER,
  [DistGroupID] INTEGER,
  PRIMARY KEY ([SPUID], [DistTypeID])
);
CREATE TABLE tblUserDefdClasses (
  [UserDefdClassID] SMALLINT,
  [ClassDesc] VARCHAR(255) COLLATE NOCASE,
  [RepdOrderDist] BYTE,
  [RepdOrderInd] BYTE,
  [RepdOrderSVOs] BYTE,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([UserDefdClassID])
);
CREATE TABLE tblUserDefdSubclasses (
  [UserDefdClassID] SMALLINT,
  [UserDefdSubclassID] SMALLINT,
  [UserDefdSubClassName] VARCHAR(255) COLLATE NOCASE,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([UserDefdClassID], [UserDefdSubclassID])
);
CREATE TABLE tblUserDefdClassSets (
  [UserDefdClassSetID] INTEGER,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [HasGrowthCurve] BIT DEFAULT 0,
  PRIMARY KEY ([UserDefdClassSetID])
);
CREATE TABLE tblUserDefdClassSetValues (
  [UserDefdClassSetID] INTEGER,
  [UserDefdClassID] SMALLINT,
  [UserDefdSubclassID] SMALLINT,
  PRIMARY KEY ([UserDefdClassSetID], [UserDefdClassID])
);
CREATE TABLE tblAdminBoundary (
  [AdminBoundaryID] SMALLINT,
  [AdminBoundaryName] VARCHAR(255) COLLATE NOCASE,
  [DefaultAdminBoundaryID] SMALLINT,
  PRIMARY KEY ([AdminBoundaryID])
);
CREATE TABLE tblEcoBoundary (
  [DefaultEcoBoundaryID] SMALLINT,
  [EcoBoundaryID] SMALLINT,
  [EcoBoundaryName] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([EcoBoundaryID])
);
CREATE TABLE tblSPU (
  [SPUID] INTEGER,
  [AdminBoundaryID] SMALLINT,
  [EcoBoundaryID] SMALLINT,
  [DefaultSPUID] INTEGER,
  [MapsheetID] INTEGER,
  [SPUOnOffSwitch] BIT,
  PRIMARY KEY ([SPUID])
);
CREATE TABLE tblSpeciesType (
  [CanFI_Code] SMALLINT,
  [ForestTypeID] SMALLINT,
  [DefaultSpeciesTypeID] SMALLINT
);
CREATE TABLE tblDisturbanceType (
  [DefaultDistTypeID] SMALLINT,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DistTypeID] SMALLINT NOT NULL,
  [DistTypeName] VARCHAR(255) COLLATE NOCASE,
  [IsMonteCarlo] BIT DEFAULT 0,
  [IsMultiYear] BIT DEFAULT 0,
  [IsStandReplacing] BIT DEFAULT 0,
  [MultiYearCount] INTEGER,
  [OnOffSwitch] BIT DEFAULT 0,
  PRIMARY KEY ([DistTypeID])
);
CREATE TABLE tblSPUGroup (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [SPUGroupID] SMALLINT,
  PRIMARY KEY ([SPUGroupID])
);
CREATE TABLE tblSPUGroupLookup (
  [SPUGroupID] SMALLINT,
  [SPUID] INTEGER,
  PRIMARY KEY ([SPUGroupID], [SPUID])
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
CREATE TABLE tblTableIndex (
  [BaseTableName] VARCHAR(255) COLLATE NOCASE NOT NULL,
  [IsFromInputDB] BIT,
  [versionID] INTEGER,
  [LoadingStage] INTEGER,
  [IsPrimKeyAutoIncrement] BIT,
  [NumPrimKeyFields] INTEGER,
  [TablesEffectedByClassSetID] BIT,
  PRIMARY KEY ([BaseTableName])
);
-- The table whose presence marks a file as a results DB (019's ResultsDB opens it to validate a project's results DBs).
CREATE TABLE tblThis_is_A_CBMResultsDB (
  [ID] INTEGER
);
CREATE VIEW qryLastTimestep AS SELECT Max(tblAgeIndicators.TimeStep) AS LastTimeStep FROM tblAgeIndicators;
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblAdminBoundary', 1, 4, 1, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblEcoBoundary', 1, 4, 1, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblSPU', 1, 4, 2, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblDisturbanceType', 1, 4, 2, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblSPUGroup', 1, 4, 3, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblSPUGroupLookup', 1, 4, 4, 0, 2, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblAdminBoundaryDefault', 1, 4, 5, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblEcoBoundaryDefault', 1, 4, 5, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblSPUDefault', 1, 4, 5, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblDisturbanceTypeDefault', 1, 4, 5, 0, 1, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblAgeIndicators', 0, 4, 6, 1, 1, 1);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblPoolIndicators', 0, 4, 6, 1, 1, 1);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblFluxIndicators_temp', 0, 4, 6, 1, 1, 1);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblDistIndicators_temp', 0, 4, 6, 1, 1, 1);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblFluxIndicators', 0, 4, 7, 1, 1, 1);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblDistIndicators', 0, 4, 7, 1, 1, 1);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblDistNotRealized', 0, 4, 6, 0, 0, 0);
INSERT INTO tblTableIndex (BaseTableName, IsFromInputDB, versionID, LoadingStage, IsPrimKeyAutoIncrement, NumPrimKeyFields, TablesEffectedByClassSetID) VALUES ('tblNIRSpecialOutput', 0, 4, 6, 1, 1, 0);
