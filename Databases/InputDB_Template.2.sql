-- Project input DB template, tables N..Z (gendata2), the saved queries that code reads (views; the crosstab as a MSysJetQueries row) and the plainest default rows.
CREATE TABLE tblPeat (
  [AnnualCarbonAddition] SINGLE,
  [AnnualCarbonLossRate] SINGLE,
  [RunDOMTurnoverScenarioID] SMALLINT NOT NULL,
  [SoilPoolID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunDOMTurnoverScenarioID], [SoilPoolID])
);
CREATE TABLE tblProjectStatus (
  [RecordID] INTEGER NOT NULL,
  [TableName] VARCHAR(255) COLLATE NOCASE NOT NULL,
  PRIMARY KEY ([TableName], [RecordID])
);
CREATE TABLE tblRandomSeed (
  [CBMRunID] INTEGER NOT NULL,
  [OnOffSwitch] BIT,
  [RandomSeed] INTEGER,
  PRIMARY KEY ([CBMRunID])
);
CREATE TABLE tblRootRatio (
  [RunBiomassConversionScenarioID] SMALLINT NOT NULL,
  [SPUID] INTEGER NOT NULL,
  [ForestTypeID] SMALLINT NOT NULL,
  [FineRootProportion_a] DOUBLE,
  [FineRootProportion_b] DOUBLE,
  [FineRootProportion_c] DOUBLE,
  [RootBiomass_a] DOUBLE,
  [RootBiomass_b] DOUBLE,
  PRIMARY KEY ([RunBiomassConversionScenarioID], [SPUID], [ForestTypeID])
);
CREATE TABLE tblRunBiomassConversionScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunBiomassConversionScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunBiomassConversionScenarioID])
);
CREATE TABLE tblRunBiomassTurnoverScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunBiomassTurnoverScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunBiomassTurnoverScenarioID])
);
CREATE TABLE tblRunClimateScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunClimateScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunClimateScenarioID])
);
CREATE TABLE tblRunClimateScenarioLookup (
  [RunClimateScenarioID] SMALLINT NOT NULL,
  [SPUGroupClimateScenarioID] INTEGER,
  [SPUID] INTEGER NOT NULL,
  PRIMARY KEY ([RunClimateScenarioID], [SPUID])
);
CREATE TABLE tblRunDMScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunDMScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunDMScenarioID])
);
CREATE TABLE tblRunDMScenarioLookup (
  [DistTypeID] SMALLINT NOT NULL,
  [RunDMScenarioID] SMALLINT NOT NULL,
  [SPUGroupDMScenarioID] INTEGER,
  [SPUID] INTEGER NOT NULL,
  PRIMARY KEY ([RunDMScenarioID], [SPUID], [DistTypeID])
);
CREATE TABLE tblRunDOMTurnoverScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunDOMTurnoverScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunDOMTurnoverScenarioID])
);
CREATE TABLE tblRunDOMTurnoverScenarioLookup (
  [AverageAge] SINGLE,
  [AverageDOM] SINGLE,
  [DecayMult] SINGLE,
  [EcoBoundaryID] SMALLINT NOT NULL,
  [HardwoodBranchSnagToDOM] SINGLE,
  [HardwoodBranchTurnOverRate] SINGLE,
  [HardwoodFoliageFallRate] SINGLE,
  [HardwoodStemSnagToDOM] SINGLE,
  [RunDOMTurnoverScenarioID] SMALLINT NOT NULL,
  [SoftwoodBranchSnagToDOM] SINGLE,
  [SoftwoodBranchTurnOverRate] SINGLE,
  [SoftwoodFoliageFallRate] SINGLE,
  [SoftwoodStemSnagToDOM] SINGLE,
  [StemAnnualTurnOverRate] SINGLE,
  PRIMARY KEY ([EcoBoundaryID], [RunDOMTurnoverScenarioID])
);
CREATE TABLE tblRunDistMultScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunDisturbanceMultiplierScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunDisturbanceMultiplierScenarioID])
);
CREATE TABLE tblRunDistMultScenarioLookup (
  [DisturbanceGroupScenarioID] SMALLINT NOT NULL,
  [Multiplier] SINGLE,
  [RunDisturbanceMultiplierScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunDisturbanceMultiplierScenarioID], [DisturbanceGroupScenarioID])
);
CREATE TABLE tblRunDisturbanceScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunDisturbanceScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunDisturbanceScenarioID])
);
CREATE TABLE tblRunDisturbanceScenarioLookup (
  [DistTypeID] SMALLINT,
  [DisturbanceGroupScenarioID] SMALLINT NOT NULL,
  [RunDisturbanceScenarioID] SMALLINT NOT NULL,
  [SPUID] INTEGER NOT NULL,
  PRIMARY KEY ([RunDisturbanceScenarioID], [DisturbanceGroupScenarioID], [SPUID])
);
CREATE TABLE tblRunGrowthMultScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunGrowthMultiplierScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunGrowthMultiplierScenarioID])
);
CREATE TABLE tblRunGrowthMultScenarioLookup (
  [bioMaxMult] SINGLE,
  [GCGroupID] SMALLINT NOT NULL,
  [growthMult] SINGLE,
  [RunGrowthMultiplierScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunGrowthMultiplierScenarioID], [GCGroupID])
);
CREATE TABLE tblRunGrowthScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunGrowthScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunGrowthScenarioID])
);
CREATE TABLE tblRunGrowthScenarioLookup (
  [RunGrowthScenarioID] SMALLINT NOT NULL,
  [SPUGroupGrowthScenarioID] SMALLINT,
  [SPUID] INTEGER NOT NULL,
  PRIMARY KEY ([RunGrowthScenarioID], [SPUID])
);
CREATE TABLE tblRunGrowthTopStumpProportion (
  [HardwoodStumpProportion] SINGLE,
  [HardwoodTopProportion] SINGLE,
  [RunGrowthScenarioID] SMALLINT NOT NULL,
  [SoftwoodStumpProportion] SINGLE,
  [SoftwoodTopProportion] SINGLE,
  [SPUGroupGrowthScenarioID] SMALLINT,
  [SPUID] INTEGER NOT NULL,
  PRIMARY KEY ([RunGrowthScenarioID], [SPUID])
);
CREATE TABLE tblRunTable (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunBiomassConversionScenarioID] SMALLINT,
  [RunBiomassTurnoverScenarioID] SMALLINT,
  [RunClimateScenarioID] SMALLINT,
  [RunDisturbanceMultiplierScenarioID] SMALLINT,
  [RunDisturbanceScenarioID] SMALLINT,
  [RunDMScenarioID] SMALLINT,
  [RunDOMTurnoverScenarioID] SMALLINT,
  [RunGrowthMultiplierScenarioID] SMALLINT,
  [RunGrowthScenarioID] SMALLINT,
  [RunID] INTEGER NOT NULL,
  PRIMARY KEY ([RunID])
);
CREATE TABLE tblRunTableDetails (
  [BiasedSVOMerging] BIT,
  [DeleteZeroAreaSVOs] BIT,
  [MaxNumMergeCandidates] INTEGER,
  [NegativeDiffMerging] BIT,
  [PreDistInsertion] BIT,
  [RunID] INTEGER NOT NULL,
  [RunLength] INTEGER,
  [SmallAreaSVOCriteria] DOUBLE,
  [SVOMerging] BIT,
  [SVOMergingAttributeAssumptionID] INTEGER,
  [SVOMergingToleranceAssumptionID] INTEGER,
  [ZeroAreaSVOOption] INTEGER,
  PRIMARY KEY ([RunID])
);
CREATE TABLE tblSPU (
  [SPUID] INTEGER NOT NULL,
  [AdminBoundaryID] SMALLINT,
  [EcoBoundaryID] SMALLINT,
  [DefaultSPUID] INTEGER,
  [MapsheetID] INTEGER,
  [SPUOnOffSwitch] BIT,
  PRIMARY KEY ([SPUID])
);
CREATE TABLE tblSPUGroup (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [SPUGroupID] SMALLINT NOT NULL,
  PRIMARY KEY ([SPUGroupID])
);
CREATE TABLE tblSPUGroupClimateScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [SPUGroupClimateScenarioID] INTEGER NOT NULL,
  [SPUGroupID] SMALLINT,
  PRIMARY KEY ([SPUGroupClimateScenarioID])
);
CREATE TABLE tblSPUGroupDMScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DistTypeID] SMALLINT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [SPUGroupDMScenarioID] INTEGER NOT NULL,
  [SPUGroupID] SMALLINT,
  PRIMARY KEY ([SPUGroupDMScenarioID])
);
CREATE TABLE tblSPUGroupGrowthScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [SPUGroupGrowthScenarioID] SMALLINT NOT NULL,
  [SPUGroupID] SMALLINT,
  PRIMARY KEY ([SPUGroupGrowthScenarioID])
);
CREATE TABLE tblSPUGroupLookup (
  [SPUGroupID] SMALLINT NOT NULL,
  [SPUID] INTEGER NOT NULL,
  PRIMARY KEY ([SPUGroupID], [SPUID])
);
CREATE TABLE tblSPUGroupTRScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DistTypeID] SMALLINT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [SPUGroupID] SMALLINT,
  [SPUGroupTRScenarioID] INTEGER NOT NULL,
  PRIMARY KEY ([SPUGroupTRScenarioID])
);
CREATE TABLE tblSPUGroupTRScenarioLookup (
  [BeginHWAge] INTEGER NOT NULL,
  [BeginSWAge] INTEGER NOT NULL,
  [ClassifierSetID] INTEGER NOT NULL,
  [EndHWAge] INTEGER NOT NULL,
  [EndSWAge] INTEGER NOT NULL,
  [OptionID] INTEGER,
  [SPUGroupTRScenarioID] INTEGER NOT NULL,
  PRIMARY KEY ([SPUGroupTRScenarioID], [ClassifierSetID], [BeginSWAge], [EndSWAge], [BeginHWAge], [EndHWAge])
);
CREATE TABLE tblSVLAttributes (
  [SVOID] INTEGER NOT NULL,
  [StandInitID] INTEGER NOT NULL,
  [SPUID] INTEGER,
  [SVOArea] DOUBLE,
  [CreationDisturbance] SMALLINT,
  [YearsSinceLastDist] INTEGER,
  [YearsSinceLUC] INTEGER,
  [TotalSoilPoolCarbon] SINGLE,
  [VFSoilPoolC_AG] SINGLE,
  [VFSoilPoolC_BG] SINGLE,
  [FSoilPoolC_AG] SINGLE,
  [FSoilPoolC_BG] SINGLE,
  [MSoilPoolC] SINGLE,
  [SSoilPoolC_AG] SINGLE,
  [SSoilPoolC_BG] SINGLE,
  [StemSnagPoolC_SW] SINGLE,
  [BranchSnagPoolC_SW] SINGLE,
  [StemSnagPoolC_HW] SINGLE,
  [BranchSnagPoolC_HW] SINGLE,
  [BlackCPool] SINGLE,
  [PSoilPoolC] SINGLE,
  [ClassifierSetID] INTEGER,
  [UNFCCForestType] INTEGER,
  [isKF33] BIT,
  [UNFCCCYear] INTEGER,
  [isKF34] BIT,
  [UNFCCProjectType] INTEGER,
  [projectID] INTEGER,
  PRIMARY KEY ([SVOID], [StandInitID])
);
CREATE TABLE tblSVLBySpeciesType (
  [SVOID] INTEGER NOT NULL,
  [SpeciesTypeID] SMALLINT NOT NULL,
  [StandInitID] INTEGER NOT NULL,
  [Age] SMALLINT,
  [YearsInState] SMALLINT,
  [GCID] INTEGER,
  [MgmtTypeID] SMALLINT,
  [MaturityTypeID] SMALLINT,
  [MerchantableBiomassCarbon] SINGLE,
  [FoliageBiomassCarbon] SINGLE,
  [OtherBiomassCarbon] SINGLE,
  [SubMerchantableBiomassCarbon] SINGLE,
  [CoarseRootBiomassCarbon] SINGLE,
  [FineRootBiomassCarbon] SINGLE,
  [TotalBiomassCarbon] SINGLE,
  PRIMARY KEY ([SVOID], [StandInitID], [SpeciesTypeID])
);
CREATE TABLE tblSVOMergingAttributeAssumption (
  [SVOMergingAttributeAssumptionID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([SVOMergingAttributeAssumptionID])
);
CREATE TABLE tblSVOMergingAttributeLookup (
  [MergingAttributeAssumptionID] INTEGER NOT NULL,
  [MergingAttributeLookupID] INTEGER NOT NULL,
  [CategoryID] INTEGER,
  [SubCategoryID] INTEGER,
  [FieldID] INTEGER,
  PRIMARY KEY ([MergingAttributeAssumptionID], [MergingAttributeLookupID])
);
CREATE TABLE tblSVOMergingCategories (
  [CategoryID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([CategoryID])
);
CREATE TABLE tblSVOMergingFields (
  [FieldID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([FieldID])
);
CREATE TABLE tblSVOMergingSubCategories (
  [SubCategoryID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([SubCategoryID])
);
CREATE TABLE tblSVOMergingToleranceAssumption (
  [SVOMergingToleranceAssumptionID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([SVOMergingToleranceAssumptionID])
);
CREATE TABLE tblSVOMergingToleranceLookup (
  [MergingToleranceAssumptionID] INTEGER NOT NULL,
  [MergingToleranceLookupID] INTEGER NOT NULL,
  [CategoryID] INTEGER,
  [SubCategoryID] INTEGER,
  [FieldID] INTEGER,
  [MinimumTolerance] SINGLE,
  [MaximumTolerance] SINGLE,
  PRIMARY KEY ([MergingToleranceAssumptionID], [MergingToleranceLookupID])
);
CREATE TABLE tblSimulation (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [NumberOfYearsInTimestep] INTEGER,
  [ResultsDBName] VARCHAR(255) COLLATE NOCASE,
  [ResultsDBPath] VARCHAR(255) COLLATE NOCASE,
  [RulesVersionID] INTEGER,
  [RunID] INTEGER,
  [SimulationID] INTEGER NOT NULL,
  [StandInitID] INTEGER,
  PRIMARY KEY ([SimulationID])
);
CREATE TABLE tblSinkName (
  [Column] SMALLINT NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([Column])
);
CREATE TABLE tblSourceName (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DMStructureID] SMALLINT NOT NULL,
  [Row] SMALLINT NOT NULL,
  PRIMARY KEY ([DMStructureID], [Row])
);
CREATE TABLE tblSoilPools (
  [SoilPoolID] SMALLINT NOT NULL,
  [SoilPoolName] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([SoilPoolID])
);
CREATE TABLE tblSpeciesType (
  [CanFI_Code] SMALLINT,
  [DefaultSpeciesTypeID] SMALLINT,
  [ForestTypeID] SMALLINT,
  [GenusID] SMALLINT,
  [Softwood] BIT,
  [SpeciesTypeID] SMALLINT NOT NULL,
  [SpeciesTypeName] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([SpeciesTypeID])
);
CREATE TABLE tblStandInitDistScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [StandInitDistAssumptionID] SMALLINT NOT NULL,
  PRIMARY KEY ([StandInitDistAssumptionID])
);
CREATE TABLE tblStandInitDistScenarioLookup (
  [HistoricDistTypeID] SMALLINT,
  [InventoryGroupID] SMALLINT NOT NULL,
  [LastPassDistTypeID] SMALLINT,
  [StandInitDistAssumptionID] SMALLINT NOT NULL,
  PRIMARY KEY ([StandInitDistAssumptionID], [InventoryGroupID])
);
CREATE TABLE tblStandInitHistoricGCLookup (
  [HistoricGCID] SMALLINT,
  [InventoryGroupID] SMALLINT NOT NULL,
  [LastPassGCID] SMALLINT,
  [StandInitGCAssumptionID] SMALLINT NOT NULL,
  PRIMARY KEY ([StandInitGCAssumptionID], [InventoryGroupID])
);
CREATE TABLE tblStandInitHistoricGCScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [StandInitGCAssumptionID] SMALLINT NOT NULL,
  PRIMARY KEY ([StandInitGCAssumptionID])
);
CREATE TABLE tblStandInitNonForestLookup (
  [StandInitNonForestAssumptionID] SMALLINT NOT NULL,
  [InventoryGroupID] SMALLINT NOT NULL,
  [IsMappedPreType] BIT,
  [YearsNonForest] INTEGER,
  [HistoricalForestClassifierSetID] INTEGER,
  [VFSoilPoolC_AG] SINGLE,
  [VFSoilPoolC_BG] SINGLE,
  [FSoilPoolC_AG] SINGLE,
  [FSoilPoolC_BG] SINGLE,
  [MSoilPoolC] SINGLE,
  [SSoilPoolC_AG] SINGLE,
  [SSoilPoolC_BG] SINGLE,
  [StemSnagPoolC_SW] SINGLE,
  [BranchSnagPoolC_SW] SINGLE,
  [StemSnagPoolC_HW] SINGLE,
  [BranchSnagPoolC_HW] SINGLE,
  [BlackCPool] SINGLE,
  [PSoilPoolC] SINGLE,
  [UNFCCForestType] SMALLINT,
  [isKF33] BIT,
  [UNFCCCYear] INTEGER,
  [isKF34] BIT,
  [UNFCCProjectType] INTEGER,
  [projectID] INTEGER,
  [CreationDisturbance] SMALLINT,
  [YearsSinceLastDist] INTEGER,
  [YearsSinceLUC] INTEGER,
  [HW_CoarseRootBiomassCarbon] SINGLE,
  [HW_FineRootBiomassCarbon] SINGLE,
  [HW_FoliageBiomassCarbon] SINGLE,
  [HW_MerchantableBiomassCarbon] SINGLE,
  [HW_OtherBiomassCarbon] SINGLE,
  [HW_SubMerchantableBiomassCarbon] SINGLE,
  [SW_CoarseRootBiomassCarbon] SINGLE,
  [SW_FineRootBiomassCarbon] SINGLE,
  [SW_FoliageBiomassCarbon] SINGLE,
  [SW_MerchantableBiomassCarbon] SINGLE,
  [SW_OtherBiomassCarbon] SINGLE,
  [SW_SubMerchantableBiomassCarbon] SINGLE,
  PRIMARY KEY ([InventoryGroupID], [StandInitNonForestAssumptionID])
);
CREATE TABLE tblStandInitNonForestScenario (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [StandInitNonForestAssumptionID] SMALLINT NOT NULL,
  PRIMARY KEY ([StandInitNonForestAssumptionID])
);
CREATE TABLE tblStandInitialization (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RunBiomassConversionScenarioID] SMALLINT,
  [RunBiomassTurnoverScenarioID] SMALLINT,
  [RunClimateScenarioID] SMALLINT,
  [RunDMScenarioID] SMALLINT,
  [RunDOMTurnoverScenarioID] SMALLINT,
  [RunGrowthMultiplierScenarioID] SMALLINT,
  [RunGrowthScenarioID] SMALLINT,
  [StabilizeMaxPasses] INTEGER,
  [StandInitDistAssumptionID] SMALLINT,
  [StandInitGCAssumptionID] SMALLINT,
  [StandInitID] INTEGER NOT NULL,
  [StandInitNonForestAssumptionID] SMALLINT,
  PRIMARY KEY ([StandInitID])
);
CREATE TABLE tblTransitionRuleOptions (
  [BeginHWAge] INTEGER,
  [BeginSWAge] INTEGER,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [EndHWAge] INTEGER,
  [EndSWAge] INTEGER,
  [OptionID] INTEGER NOT NULL,
  PRIMARY KEY ([OptionID])
);
CREATE TABLE tblTransitionRuleOptionsLookup (
  [ClassifierSetID] INTEGER,
  [ManagementTypeID] SMALLINT,
  [OptionID] INTEGER NOT NULL,
  [OptionNumber] INTEGER NOT NULL,
  [Proportion] DOUBLE,
  [RegenDelay] INTEGER,
  [ResetAge] SMALLINT,
  PRIMARY KEY ([OptionID], [OptionNumber])
);
CREATE TABLE tblYieldLookup (
  [Age] SMALLINT NOT NULL,
  [GCSpeciesID] INTEGER NOT NULL,
  [Volume] SINGLE,
  PRIMARY KEY ([GCSpeciesID], [Age])
);
CREATE TRIGGER trgGCSpeciesDelete AFTER DELETE ON tblGCSpecies BEGIN DELETE FROM tblYieldLookup WHERE GCSpeciesID = OLD.GCSpeciesID; END;
CREATE TABLE tblSVLAttributesDefaultAfforestation (
  [AdminBoundaryID] SMALLINT NOT NULL,
  [EcoBoundaryID] SMALLINT NOT NULL,
  [PreTypeID] INTEGER NOT NULL,
  [GCID] INTEGER,
  [CreationDisturbance] SMALLINT,
  [TotalSoilPoolCarbon] SINGLE,
  [VFSoilPoolC_AG] SINGLE,
  [VFSoilPoolC_BG] SINGLE,
  [FSoilPoolC_AG] SINGLE,
  [FSoilPoolC_BG] SINGLE,
  [MSoilPoolC] SINGLE,
  [SSoilPoolC_AG] SINGLE,
  [SSoilPoolC_BG] SINGLE,
  [StemSnagPoolC_SW] SINGLE,
  [BranchSnagPoolC_SW] SINGLE,
  [StemSnagPoolC_HW] SINGLE,
  [BranchSnagPoolC_HW] SINGLE,
  [BlackCPool] SINGLE,
  [PSoilPoolC] SINGLE,
  [MerchantableBiomassCarbon] SINGLE,
  [FoliageBiomassCarbon] SINGLE,
  [OtherBiomassCarbon] SINGLE,
  [SubMerchantableBiomassCarbon] SINGLE,
  [CoarseRootBiomassCarbon] SINGLE,
  [FineRootBiomassCarbon] SINGLE,
  [TotalBiomassCarbon] SINGLE,
  PRIMARY KEY ([AdminBoundaryID], [EcoBoundaryID], [PreTypeID])
);
CREATE TABLE tblTRBaseCase (
  [SPUGroupID] SMALLINT NOT NULL,
  [DistTypeID] SMALLINT NOT NULL,
  [ClassifierSetID] INTEGER NOT NULL,
  [OptionID] INTEGER,
  PRIMARY KEY ([SPUGroupID], [DistTypeID], [ClassifierSetID])
);
CREATE TABLE MSysJetQueries (Name TEXT PRIMARY KEY, SQL TEXT);
CREATE VIEW qryDisturbanceEventJoin AS SELECT tblClassifierSets.Name AS ClassiferSetName, tblDisturbanceEvents.ClassifierSetID AS ClassifierSetID, tblDisturbanceEvents.CriteriaID AS CriteriaID, tblDisturbanceEvents.DistArea AS DistArea, tblDisturbanceEvents.DistFormat AS DistFormat, tblDisturbanceGroupScenario.DistTypeID AS DistTypeID, tblDisturbanceType.DistTypeName AS DistTypeName, tblDisturbanceEvents.DisturbanceEventID AS DisturbanceEventID, tblDisturbanceEvents.DisturbanceGroupScenarioID AS DisturbanceGroupScenarioID, tblDisturbanceEvents.Efficiency AS Efficiency, tblDisturbanceEvents.MerchCarbonToDisturb AS MerchCarbonToDisturb, tblDisturbanceEvents.OptionID AS OptionID, tblDisturbanceEvents.OverrideStaticTR AS OverrideStaticTR, tblDisturbanceEvents.PropOfRecordToDisturb AS PropOfRecordToDisturb, tblDisturbanceEvents.SortingCondition AS SortingCondition, tblSPUGroup.Description AS SPUGroupDescription, tblDisturbanceGroupScenario.SPUGroupID AS SPUGroupID, tblDisturbanceEvents.SVOID AS SVOID, tblDisturbanceEvents.TimeStepFinish AS TimeStepFinish, tblDisturbanceEvents.TimeStepStart AS TimeStepStart FROM ((((tblDisturbanceEvents INNER JOIN tblDisturbanceGroupScenario ON tblDisturbanceEvents.DisturbanceGroupScenarioID = tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) INNER JOIN tblDisturbanceType ON tblDisturbanceGroupScenario.DistTypeID = tblDisturbanceType.DistTypeID) LEFT JOIN tblSPUGroup ON tblDisturbanceGroupScenario.SPUGroupID = tblSPUGroup.SPUGroupID) LEFT JOIN tblClassifierSets ON tblDisturbanceEvents.ClassifierSetID = tblClassifierSets.ClassifierSetID);
CREATE VIEW qryDisturbanceEventsEditorSummary AS SELECT tblDisturbanceEvents.DistArea AS [Area to Disturb], tblDisturbanceEvents.CriteriaID AS CriteriaID, tblDisturbanceGroupScenario.Name AS [Disturbance Group Assumption], tblDisturbanceType.DistTypeName AS [Disturbance Type Name], tblDisturbanceEvents.DisturbanceEventID AS DisturbanceEventID, tblDisturbanceEvents.DisturbanceGroupScenarioID AS DisturbanceGroupScenarioID, tblClassifierSets.Name AS [Forest Type], tblSPUGroup.Description AS Location, tblDisturbanceEvents.OptionID AS OptionID, tblDisturbanceEvents.TimeStepStart AS [Time Step] FROM ((((tblDisturbanceEvents INNER JOIN tblDisturbanceGroupScenario ON tblDisturbanceEvents.DisturbanceGroupScenarioID = tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) INNER JOIN tblDisturbanceType ON tblDisturbanceGroupScenario.DistTypeID = tblDisturbanceType.DistTypeID) LEFT JOIN tblSPUGroup ON tblDisturbanceGroupScenario.SPUGroupID = tblSPUGroup.SPUGroupID) LEFT JOIN tblClassifierSets ON tblDisturbanceEvents.ClassifierSetID = tblClassifierSets.ClassifierSetID);
CREATE VIEW qryDisturbanceEventsEditorSummaryMerchC AS SELECT tblDisturbanceEvents.CriteriaID AS CriteriaID, tblDisturbanceGroupScenario.Name AS [Disturbance Group Assumption], tblDisturbanceType.DistTypeName AS [Disturbance Type Name], tblDisturbanceEvents.DisturbanceEventID AS DisturbanceEventID, tblDisturbanceEvents.DisturbanceGroupScenarioID AS DisturbanceGroupScenarioID, tblClassifierSets.Name AS [Forest Type], tblSPUGroup.Description AS Location, tblDisturbanceEvents.OptionID AS OptionID, tblDisturbanceEvents.MerchCarbonToDisturb AS [Merch Carbon to Disturb], tblDisturbanceEvents.TimeStepStart AS [Time Step] FROM ((((tblDisturbanceEvents INNER JOIN tblDisturbanceGroupScenario ON tblDisturbanceEvents.DisturbanceGroupScenarioID = tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) INNER JOIN tblDisturbanceType ON tblDisturbanceGroupScenario.DistTypeID = tblDisturbanceType.DistTypeID) LEFT JOIN tblSPUGroup ON tblDisturbanceGroupScenario.SPUGroupID = tblSPUGroup.SPUGroupID) LEFT JOIN tblClassifierSets ON tblDisturbanceEvents.ClassifierSetID = tblClassifierSets.ClassifierSetID) WHERE tblDisturbanceEvents.DistFormat = 2;
CREATE VIEW qryDisturbanceEventsEditorSummaryProportion AS SELECT tblDisturbanceEvents.CriteriaID AS CriteriaID, tblDisturbanceGroupScenario.Name AS [Disturbance Group Assumption], tblDisturbanceType.DistTypeName AS [Disturbance Type Name], tblDisturbanceEvents.DisturbanceEventID AS DisturbanceEventID, tblDisturbanceEvents.DisturbanceGroupScenarioID AS DisturbanceGroupScenarioID, tblClassifierSets.Name AS [Forest Type], tblSPUGroup.Description AS Location, tblDisturbanceEvents.OptionID AS OptionID, tblDisturbanceEvents.PropOfRecordToDisturb AS [Proportion of Each Stand to Disturb], tblDisturbanceEvents.TimeStepStart AS [Time Step] FROM ((((tblDisturbanceEvents INNER JOIN tblDisturbanceGroupScenario ON tblDisturbanceEvents.DisturbanceGroupScenarioID = tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) INNER JOIN tblDisturbanceType ON tblDisturbanceGroupScenario.DistTypeID = tblDisturbanceType.DistTypeID) LEFT JOIN tblSPUGroup ON tblDisturbanceGroupScenario.SPUGroupID = tblSPUGroup.SPUGroupID) LEFT JOIN tblClassifierSets ON tblDisturbanceEvents.ClassifierSetID = tblClassifierSets.ClassifierSetID) WHERE tblDisturbanceEvents.DistFormat = 3;
CREATE VIEW qrySumOfAreaToDisturbByGroup AS SELECT tblDisturbanceEvents.DisturbanceGroupScenarioID AS DisturbanceGroupScenarioID, tblDisturbanceEvents.TimeStepStart AS TimeStepStart, Sum(tblDisturbanceEvents.DistArea) AS SumOfDistArea FROM tblDisturbanceEvents GROUP BY tblDisturbanceEvents.DisturbanceGroupScenarioID, tblDisturbanceEvents.TimeStepStart;
CREATE VIEW qryDistEventsAndTransitionsSummary AS SELECT tblDisturbanceEvents.DisturbanceEventID AS DisturbanceEventID, tblDisturbanceEvents.TimeStepStart AS TimeStep, tblDisturbanceType.DistTypeName AS [Disturbance Type], tblDisturbanceEvents.DistArea AS [Area to Disturb], tblClassifierSets.Name AS [FROM], ToSets.Name AS [TO] FROM ((((((tblDisturbanceEvents INNER JOIN tblDisturbanceGroupScenario ON tblDisturbanceEvents.DisturbanceGroupScenarioID = tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) INNER JOIN tblDisturbanceType ON tblDisturbanceGroupScenario.DistTypeID = tblDisturbanceType.DistTypeID) LEFT JOIN tblSPUGroup ON tblDisturbanceGroupScenario.SPUGroupID = tblSPUGroup.SPUGroupID) LEFT JOIN tblClassifierSets ON tblDisturbanceEvents.ClassifierSetID = tblClassifierSets.ClassifierSetID) LEFT JOIN tblTransitionRuleOptionsLookup ON tblDisturbanceEvents.OptionID = tblTransitionRuleOptionsLookup.OptionID) LEFT JOIN tblClassifierSets AS ToSets ON tblTransitionRuleOptionsLookup.ClassifierSetID = ToSets.ClassifierSetID) ORDER BY tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.DisturbanceEventID;
CREATE VIEW qryCountOfForestSVOs AS SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID FROM tblInventory WHERE tblInventory.IsNonForest = 0;
CREATE VIEW qryCountOfNonForestSVOs AS SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID FROM tblInventory WHERE tblInventory.IsNonForest <> 0;
CREATE VIEW qryGCSpecificSPUGroupAssumptions AS SELECT DISTINCT tblGCAssociation.GCID AS GCID, tblSPUGroupGrowthScenario.Name AS Name, tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID AS SPUGroupGrowthScenarioID, tblSPUGroupGrowthScenario.SPUGroupID AS SPUGroupID FROM tblGCAssociation INNER JOIN tblSPUGroupGrowthScenario ON tblGCAssociation.SPUGroupGrowthScenarioID = tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID;
CREATE VIEW qryInventoryWithDefaultAdminAndEco AS SELECT tblInventory.InventoryID AS InventoryID, tblInventory.ClassifierSetID AS ClassifierSetID, tblInventory.SPUID AS SPUID, tblInventory.Age AS Age, tblInventory.Area AS Area, tblInventory.LandClass AS LandClass, tblInventory.IsNonForest AS IsNonForest, tblAdminBoundary.DefaultAdminBoundaryID AS DefaultAdminBoundaryID, tblEcoBoundary.DefaultEcoBoundaryID AS DefaultEcoBoundaryID FROM (tblInventory INNER JOIN tblSPU ON tblInventory.SPUID = tblSPU.SPUID) INNER JOIN tblAdminBoundary ON tblSPU.AdminBoundaryID = tblAdminBoundary.AdminBoundaryID INNER JOIN tblEcoBoundary ON tblSPU.EcoBoundaryID = tblEcoBoundary.EcoBoundaryID;
CREATE VIEW qrySVLAttributeBySpeciesTypeJoin AS SELECT tblSVLBySpeciesType.Age AS Age, tblSVLBySpeciesType.CoarseRootBiomassCarbon AS CoarseRootBiomassCarbon, tblSVLBySpeciesType.FineRootBiomassCarbon AS FineRootBiomassCarbon, tblSVLBySpeciesType.FoliageBiomassCarbon AS FoliageBiomassCarbon, tblSVLBySpeciesType.GCID AS GCID, tblSVLBySpeciesType.MaturityTypeID AS MaturityTypeID, tblSVLBySpeciesType.MerchantableBiomassCarbon AS MerchantableBiomassCarbon, tblSVLBySpeciesType.MgmtTypeID AS MgmtTypeID, tblSVLBySpeciesType.OtherBiomassCarbon AS OtherBiomassCarbon, tblSVLBySpeciesType.SpeciesTypeID AS SpeciesTypeID, tblSVLBySpeciesType.SubMerchantableBiomassCarbon AS SubMerchantableBiomassCarbon, tblSVLBySpeciesType.TotalBiomassCarbon AS TotalBiomassCarbon, tblSVLBySpeciesType.YearsInState AS YearsInState, tblSVLAttributes.BlackCPool AS BlackCPool, tblSVLAttributes.BranchSnagPoolC_HW AS BranchSnagPoolC_HW, tblSVLAttributes.BranchSnagPoolC_SW AS BranchSnagPoolC_SW, tblSVLAttributes.ClassifierSetID AS ClassifierSetID, tblSVLAttributes.CreationDisturbance AS CreationDisturbance, tblSVLAttributes.FSoilPoolC_AG AS FSoilPoolC_AG, tblSVLAttributes.FSoilPoolC_BG AS FSoilPoolC_BG, tblSVLAttributes.MSoilPoolC AS MSoilPoolC, tblSVLAttributes.PSoilPoolC AS PSoilPoolC, tblSVLAttributes.SPUID AS SPUID, tblSVLAttributes.SSoilPoolC_AG AS SSoilPoolC_AG, tblSVLAttributes.SSoilPoolC_BG AS SSoilPoolC_BG, tblSVLAttributes.StemSnagPoolC_HW AS StemSnagPoolC_HW, tblSVLAttributes.StemSnagPoolC_SW AS StemSnagPoolC_SW, tblSVLAttributes.SVOArea AS SVOArea, tblSVLAttributes.TotalSoilPoolCarbon AS TotalSoilPoolCarbon, tblSVLAttributes.VFSoilPoolC_AG AS VFSoilPoolC_AG, tblSVLAttributes.VFSoilPoolC_BG AS VFSoilPoolC_BG, tblSVLAttributes.isKF33 AS isKF33, tblSVLAttributes.isKF34 AS isKF34, tblSVLAttributes.UNFCCCYear AS UNFCCCYear, tblSVLAttributes.UNFCCForestType AS UNFCCForestType, tblSVLAttributes.UNFCCProjectType AS UNFCCProjectType, tblSVLAttributes.YearsSinceLastDist AS YearsSinceLastDist, tblSVLAttributes.YearsSinceLUC AS YearsSinceLUC, tblSVLAttributes.projectID AS projectID, tblSVLAttributes.StandInitID AS [tblSVLAttributes.StandInitID], tblSVLAttributes.SVOID AS [tblSVLAttributes.SVOID] FROM tblSVLAttributes INNER JOIN tblSVLBySpeciesType ON (tblSVLAttributes.SVOID = tblSVLBySpeciesType.SVOID) AND (tblSVLAttributes.StandInitID = tblSVLBySpeciesType.StandInitID);
CREATE VIEW qryGCForRetrievers AS SELECT tblGCSpecies.GCID AS GCID, tblSpeciesType.ForestTypeID AS ForestTypeID, tblYieldLookup.Age AS Age, tblYieldLookup.Volume AS Volume FROM (tblGCSpecies INNER JOIN tblSpeciesType ON tblGCSpecies.SpeciesTypeID = tblSpeciesType.SpeciesTypeID) INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID ORDER BY tblGCSpecies.GCID, tblSpeciesType.ForestTypeID, tblYieldLookup.Age;
INSERT INTO MSysJetQueries (Name, SQL) VALUES ('qryCSet_CrossTab', 'TRANSFORM First(tblClassifierValues.Name) AS FirstOfName SELECT tblClassifierSetValues.ClassifierSetID AS ClassifierSetIDCroseTab FROM tblClassifierSetValues INNER JOIN tblClassifierValues ON (tblClassifierSetValues.ClassifierID = tblClassifierValues.ClassifierID) AND (tblClassifierSetValues.ClassifierValueID = tblClassifierValues.ClassifierValueID) GROUP BY tblClassifierSetValues.ClassifierSetID PIVOT tblClassifierSetValues.ClassifierID');
INSERT INTO tblSpeciesType (CanFI_Code, DefaultSpeciesTypeID, ForestTypeID, GenusID, Softwood, SpeciesTypeID, SpeciesTypeName) VALUES (0, 1, 1, 0, 1, 1, 'Softwood');
INSERT INTO tblSpeciesType (CanFI_Code, DefaultSpeciesTypeID, ForestTypeID, GenusID, Softwood, SpeciesTypeID, SpeciesTypeName) VALUES (0, 2, 2, 0, 0, 2, 'Hardwood');
INSERT INTO tblSVOMergingCategories (CategoryID, Name) VALUES (0, 'unknown');
INSERT INTO tblSVOMergingCategories (CategoryID, Name) VALUES (1, 'species');
INSERT INTO tblSVOMergingCategories (CategoryID, Name) VALUES (2, 'pool');
INSERT INTO tblSVOMergingCategories (CategoryID, Name) VALUES (3, 'classifier');
INSERT INTO tblSVOMergingSubCategories (SubCategoryID, Name) VALUES (0, 'unknown');
INSERT INTO tblSVOMergingSubCategories (SubCategoryID, Name) VALUES (1, 'softwood');
INSERT INTO tblSVOMergingSubCategories (SubCategoryID, Name) VALUES (2, 'hardwood');
INSERT INTO tblSVOMergingSubCategories (SubCategoryID, Name) VALUES (3, 'all');
INSERT INTO tblSVOMergingFields (FieldID, Name) VALUES (0, 'unknown');
INSERT INTO tblSVOMergingFields (FieldID, Name) VALUES (1, 'growthCurve');
INSERT INTO tblSVOMergingFields (FieldID, Name) VALUES (2, 'speciesType');
INSERT INTO tblSVOMergingFields (FieldID, Name) VALUES (20, 'totalBiomass');
INSERT INTO tblSVOMergingFields (FieldID, Name) VALUES (40, 'age');
INSERT INTO tblSVOMergingFields (FieldID, Name) VALUES (41, 'area');
INSERT INTO tblSVOMergingFields (FieldID, Name) VALUES (42, 'lastDisturbanceType');
CREATE TRIGGER trgSVLAttributesDelete AFTER DELETE ON tblSVLAttributes BEGIN DELETE FROM tblSVLBySpeciesType WHERE SVOID = OLD.SVOID AND StandInitID = OLD.StandInitID; END;
