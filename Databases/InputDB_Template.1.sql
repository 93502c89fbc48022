-- Project input DB template, tables A..M (gendata1): the typed DataSets' columns and the plainest default rows.
CREATE TABLE tblAdminBoundary (
  [AdminBoundaryID] SMALLINT NOT NULL,
  [AdminBoundaryName] VARCHAR(255) COLLATE NOCASE,
  [DefaultAdminBoundaryID] SMALLINT,
  PRIMARY KEY ([AdminBoundaryID])
);
CREATE TABLE tblAfforestationPreType (
  [DefaultPreTypeID] INTEGER,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [PreTypeID] INTEGER NOT NULL,
  PRIMARY KEY ([PreTypeID])
);
CREATE TABLE tblAgeClass (
  [AgeClassID] SMALLINT NOT NULL,
  [AgeClassNo] SMALLINT,
  [AgeClassSize] SINGLE,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [EndingAge] INTEGER,
  [StartingAge] INTEGER,
  PRIMARY KEY ([AgeClassID])
);
CREATE TABLE tblAgeClassLookup (
  [Age] SMALLINT NOT NULL,
  [AgeClassID] SMALLINT NOT NULL,
  PRIMARY KEY ([Age], [AgeClassID])
);
CREATE TABLE tblBiomassComponent (
  [BiomassComponentName] VARCHAR(255) COLLATE NOCASE,
  [BiomassID] SMALLINT NOT NULL,
  PRIMARY KEY ([BiomassID])
);
CREATE TABLE tblBiomassToCarbon (
  [RunBiomassConversionScenarioID] SMALLINT NOT NULL,
  [BiomassID] SMALLINT NOT NULL,
  [Softwood] BIT DEFAULT 0 NOT NULL,
  [Multiplier] SINGLE,
  PRIMARY KEY ([BiomassID], [RunBiomassConversionScenarioID], [Softwood])
);
CREATE TABLE tblBiomassToHeightParameters (
  [BiomassToHeightParameterID] INTEGER NOT NULL,
  [a] DOUBLE,
  [b] DOUBLE,
  PRIMARY KEY ([BiomassToHeightParameterID])
);
CREATE TABLE tblBioTotalStemwood (
  [RunBiomassConversionScenarioID] SMALLINT NOT NULL,
  [SPUID] INTEGER NOT NULL,
  [SpeciesTypeID] SMALLINT NOT NULL,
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
  PRIMARY KEY ([RunBiomassConversionScenarioID], [SPUID], [SpeciesTypeID])
);
CREATE TABLE tblClassifierAggregate (
  [AggregateID] INTEGER NOT NULL,
  [ClassifierID] SMALLINT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([AggregateID])
);
CREATE TABLE tblClassifierAggregateLookup (
  [AggregateID] INTEGER NOT NULL,
  [ClassifierID] SMALLINT NOT NULL,
  [ClassifierValueID] SMALLINT NOT NULL,
  PRIMARY KEY ([AggregateID], [ClassifierID], [ClassifierValueID])
);
CREATE TABLE tblClassifiers (
  [ClassifierID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [RepdOrderDist] BYTE,
  [RepdOrderInd] BYTE,
  [RepdOrderSVOs] BYTE,
  PRIMARY KEY ([ClassifierID])
);
CREATE TABLE tblClassifierSets (
  [ClassifierSetID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [HasGrowthCurve] BIT DEFAULT 0,
  PRIMARY KEY ([ClassifierSetID])
);
CREATE TABLE tblClassifierSetValues (
  [ClassifierSetID] INTEGER NOT NULL,
  [ClassifierID] SMALLINT NOT NULL,
  [ClassifierValueID] SMALLINT,
  PRIMARY KEY ([ClassifierID], [ClassifierSetID])
);
CREATE TABLE tblClassifiersOnOff (
  [ClassifierID] SMALLINT NOT NULL,
  [OnOffSwitch] BIT DEFAULT 0,
  PRIMARY KEY ([ClassifierID])
);
CREATE TABLE tblClassifierValues (
  [ClassifierID] SMALLINT NOT NULL,
  [ClassifierValueID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([ClassifierID], [ClassifierValueID])
);
CREATE TABLE tblClimate (
  [MeanAnnualPrecip] SINGLE,
  [MeanAnnualTemp] SINGLE,
  [SPUGroupClimateScenarioID] INTEGER NOT NULL,
  [TimeStep] SMALLINT NOT NULL,
  [RunClimateScenarioID] SMALLINT,
  [SPUID] INTEGER,
  PRIMARY KEY ([SPUGroupClimateScenarioID], [TimeStep])
);
CREATE TABLE tblClimateEffects (
  [GrowthIntercept] DOUBLE,
  [GrowthSlope] DOUBLE,
  [PrecipOnFireIntercept] DOUBLE,
  [PrecipOnFireSlope] DOUBLE,
  [PrecipOnInsectsIntercept] DOUBLE,
  [PrecipOnInsectsSlope] DOUBLE,
  [SPUGroupClimateScenarioID] INTEGER NOT NULL,
  [TempOnFireIntercept] DOUBLE,
  [TempOnFireSlope] DOUBLE,
  [TempOnInsectsIntercept] DOUBLE,
  [TempOnInsectsSlope] DOUBLE,
  PRIMARY KEY ([SPUGroupClimateScenarioID])
);
CREATE TABLE tblDisturbanceEventCriteria (
  [CriteriaID] INTEGER NOT NULL,
  [Description] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([CriteriaID])
);
CREATE TABLE tblDisturbanceEventCriteriaLookup (
  [CriteriaID] INTEGER NOT NULL,
  [CriteriaTypeID] SMALLINT NOT NULL,
  [CRValue] DOUBLE,
  PRIMARY KEY ([CriteriaID], [CriteriaTypeID])
);
CREATE TABLE tblDisturbanceEventCriteriaType (
  [CriteriaTypeID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([CriteriaTypeID])
);
CREATE TABLE tblDisturbanceEvents (
  [ClassifierSetID] INTEGER,
  [CriteriaID] INTEGER,
  [DistArea] DOUBLE,
  [DistFormat] SMALLINT,
  [DisturbanceEventID] INTEGER NOT NULL,
  [DisturbanceGroupScenarioID] SMALLINT,
  [Efficiency] SINGLE,
  [MerchCarbonToDisturb] SINGLE,
  [OptionID] INTEGER,
  [OverrideStaticTR] BIT DEFAULT 0,
  [PropOfRecordToDisturb] SINGLE,
  [SortingCondition] SMALLINT,
  [SVOID] INTEGER,
  [TimeStepFinish] SMALLINT,
  [TimeStepStart] SMALLINT,
  [DistGroupID] INTEGER,
  [DistTypeScenarioID] INTEGER,
  [FWIParameterSetID] INTEGER,
  PRIMARY KEY ([DisturbanceEventID])
);
CREATE TABLE tblDisturbanceEventsTemplate (
  [DisturbanceEventID] INTEGER NOT NULL,
  [DisturbanceGroupScenarioID] SMALLINT,
  [DistArea] DOUBLE,
  [TimeStepStart] SMALLINT,
  [TimeStepFinish] SMALLINT,
  PRIMARY KEY ([DisturbanceEventID])
);
CREATE TABLE tblDisturbanceGroupScenario (
  [ClassifierSetID] INTEGER,
  [CriteriaID] INTEGER,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DisturbanceGenerationStartYear] INTEGER,
  [DisturbanceGroupScenarioID] SMALLINT NOT NULL,
  [DistTypeID] SMALLINT,
  [IsMonteCarlo] BIT DEFAULT 0,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [SimulationStartYear] INTEGER,
  [SPUGroupID] SMALLINT,
  [SPUGroupTRScenarioID] INTEGER,
  [TimeStepSize] SMALLINT,
  PRIMARY KEY ([DisturbanceGroupScenarioID])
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
CREATE TABLE tblDisturbanceTypeAggregate (
  [DistTypeAggregateID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([DistTypeAggregateID])
);
CREATE TABLE tblDisturbanceTypeAggregateLookup (
  [DistTypeAggregateID] SMALLINT NOT NULL,
  [DistTypeID] SMALLINT NOT NULL,
  PRIMARY KEY ([DistTypeAggregateID], [DistTypeID])
);
CREATE TABLE tblDM (
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DMID] SMALLINT NOT NULL,
  [DMStructureID] SMALLINT,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([DMID])
);
CREATE TABLE tblDMAssociation (
  [AnnualOrder] SMALLINT,
  [Description] VARCHAR(255) COLLATE NOCASE,
  [DistTypeID] SMALLINT NOT NULL,
  [DMID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  [SPUGroupDMScenarioID] INTEGER NOT NULL,
  PRIMARY KEY ([DistTypeID], [DMID], [SPUGroupDMScenarioID])
);
CREATE TABLE tblDMStructure (
  [DMStructureID] SMALLINT NOT NULL,
  [NoOfCols] SMALLINT,
  [NoOfRows] SMALLINT,
  PRIMARY KEY ([DMStructureID])
);
CREATE TABLE tblDMValuesLookup (
  [DMColumn] BYTE NOT NULL,
  [DMID] SMALLINT NOT NULL,
  [DMRow] BYTE NOT NULL,
  [Proportion] SINGLE,
  PRIMARY KEY ([DMColumn], [DMID], [DMRow])
);
CREATE TABLE tblDOMParameters (
  [MaxDecayRate_hard] SINGLE,
  [MaxDecayRate_soft] SINGLE,
  [OrganicMatterDecayRate] SINGLE,
  [PropToAtmosphere] SINGLE,
  [Q10] SINGLE,
  [ReferenceTemp] SINGLE,
  [RunDOMTurnoverScenarioID] SMALLINT NOT NULL,
  [SoilPoolID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunDOMTurnoverScenarioID], [SoilPoolID])
);
CREATE TABLE tblEcoBoundary (
  [DefaultEcoBoundaryID] SMALLINT,
  [EcoBoundaryID] SMALLINT NOT NULL,
  [EcoBoundaryName] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([EcoBoundaryID])
);
CREATE TABLE tblFWIParameterSets (
  [FWIParameterSetID] INTEGER NOT NULL,
  [FireDate] DATETIME NOT NULL,
  [FFMC] SINGLE,
  [DMC] SINGLE,
  [DC] SINGLE,
  [ISI] SINGLE,
  [BUI] SINGLE,
  [FWI] SINGLE,
  [DSR] SINGLE,
  [TEMP] SINGLE,
  [RH] SINGLE,
  [WS] SINGLE,
  [RAIN] SINGLE,
  PRIMARY KEY ([FWIParameterSetID], [FireDate])
);
CREATE TABLE tblGC (
  [ClassifierSetID] INTEGER,
  [DefaultSPUGroup] SMALLINT,
  [GCID] INTEGER NOT NULL,
  [Managed] BIT DEFAULT 0,
  [MaxAge] INTEGER,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([GCID])
);
CREATE TABLE tblGC2Factors (
  [GCID] INTEGER NOT NULL,
  PRIMARY KEY ([GCID])
);
CREATE TABLE tblGC2FactorsDefault (
  [GCID] INTEGER NOT NULL,
  PRIMARY KEY ([GCID])
);
CREATE TABLE tblGCAssociation (
  [ClassifierSetID] INTEGER NOT NULL,
  [GCID] INTEGER NOT NULL,
  [SPUGroupGrowthScenarioID] SMALLINT NOT NULL,
  PRIMARY KEY ([ClassifierSetID], [GCID], [SPUGroupGrowthScenarioID])
);
CREATE TABLE tblGCBiomassEquations (
  [CompetitionFactors_self] SINGLE,
  [CompetitionFactors_softwood] SINGLE,
  [GCSpeciesID] INTEGER NOT NULL,
  [Immature1] SINGLE,
  [Immature2] SINGLE,
  [Immature3] SINGLE,
  [Immature4] SINGLE,
  [MatureDuration] SINGLE,
  [MatureMaxBiomassCarbon] SINGLE,
  [MatureMinCarbon] SINGLE,
  [OverMatureLossRate] SINGLE,
  [OverMatureMinProp] SINGLE,
  [RegenDuration] SINGLE,
  [RegenMaxBiomass] SINGLE,
  [RegenMinBiomass] SINGLE,
  PRIMARY KEY ([GCSpeciesID])
);
CREATE TABLE tblGCFilters (
  [GCFilterID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([GCFilterID])
);
CREATE TABLE tblGCFilterValueLookup (
  [GCFilterValueID] SMALLINT NOT NULL,
  [GCID] INTEGER NOT NULL,
  PRIMARY KEY ([GCFilterValueID], [GCID])
);
CREATE TABLE tblGCFilterValues (
  [Desc] VARCHAR(255) COLLATE NOCASE,
  [GCFilterID] SMALLINT,
  [GCFilterValueID] SMALLINT NOT NULL,
  PRIMARY KEY ([GCFilterValueID])
);
CREATE TABLE tblGCGroup (
  [GCGroupID] SMALLINT NOT NULL,
  [GCGroupName] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([GCGroupID])
);
CREATE TABLE tblGCGroupLookup (
  [GCGroupID] SMALLINT NOT NULL,
  [GCID] INTEGER NOT NULL,
  PRIMARY KEY ([GCGroupID], [GCID])
);
CREATE TABLE tblGCSpecies (
  [GCID] INTEGER,
  [GCSpeciesID] INTEGER NOT NULL,
  [GCType] BYTE,
  [MerchantabilityID] SMALLINT,
  [SpeciesComposition] SINGLE,
  [SpeciesTypeID] SMALLINT,
  PRIMARY KEY ([GCSpeciesID])
);
CREATE TABLE tblGrowthMultiplier (
  [GCGroupID] SMALLINT NOT NULL,
  [TimeStep] SMALLINT NOT NULL,
  [Multiplier] SINGLE,
  PRIMARY KEY ([GCGroupID], [TimeStep])
);
CREATE TABLE tblInventory (
  [Age] SMALLINT,
  [Area] SINGLE,
  [ClassifierSetID] INTEGER,
  [Delay] SMALLINT DEFAULT 0,
  [InventoryID] INTEGER NOT NULL,
  [LandClass] SMALLINT DEFAULT 0,
  [PolygonID] INTEGER,
  [SPUID] INTEGER,
  [IsNonForest] BIT DEFAULT 0,
  PRIMARY KEY ([InventoryID])
);
CREATE TABLE tblInventoryGroup (
  [InventoryGroupID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([InventoryGroupID])
);
CREATE TABLE tblInventoryGroupLookup (
  [InventoryGroupID] SMALLINT NOT NULL,
  [InventoryID] INTEGER NOT NULL,
  PRIMARY KEY ([InventoryGroupID], [InventoryID])
);
CREATE TABLE tblManagementType (
  [MgmtTypeID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([MgmtTypeID])
);
CREATE TABLE tblMapSheet (
  [MapsheetID] INTEGER NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([MapsheetID])
);
CREATE TABLE tblMaturityType (
  [MaturityTypeID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([MaturityTypeID])
);
CREATE TABLE tblMerchantability (
  [MerchantabilityID] SMALLINT NOT NULL,
  [Name] VARCHAR(255) COLLATE NOCASE,
  PRIMARY KEY ([MerchantabilityID])
);
CREATE TABLE tblRunBiomassTurnoverScenarioLookup (
  [BranchesToBranchSnag] SINGLE,
  [CoarseRootTurnProp] SINGLE,
  [FineRootTurnPropIntercept] SINGLE,
  [FineRootTurnPropSlope] SINGLE,
  [HwoodDecayMultiplier] SINGLE,
  [InterceptRootToTotal] SINGLE,
  [RunBiomassTurnoverScenarioID] SMALLINT NOT NULL,
  [SlopeRootToTotal] SINGLE,
  [SpeciesID] SMALLINT NOT NULL,
  PRIMARY KEY ([RunBiomassTurnoverScenarioID], [SpeciesID])
);
CREATE VIEW qryGCClassifierName AS SELECT tblClassifierSetValues.ClassifierID, tblGCAssociation.GCID, tblClassifierValues.Name, tblGCAssociation.SPUGroupGrowthScenarioID FROM (tblGCAssociation INNER JOIN tblClassifierSetValues ON tblGCAssociation.ClassifierSetID = tblClassifierSetValues.ClassifierSetID) INNER JOIN tblClassifierValues ON (tblClassifierSetValues.ClassifierID = tblClassifierValues.ClassifierID) AND (tblClassifierSetValues.ClassifierValueID = tblClassifierValues.ClassifierValueID) ORDER BY tblGCAssociation.GCID, tblClassifierSetValues.ClassifierID;
INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (-1, 1, '?');
INSERT INTO tblGC (ClassifierSetID, DefaultSPUGroup, GCID, Managed, MaxAge, Name) VALUES (-1, 1, -1, 0, 0, 'Empty growth curve');
INSERT INTO tblDMStructure (DMStructureID, NoOfCols, NoOfRows) VALUES (2, 29, 25);
INSERT INTO tblDisturbanceEventCriteria (CriteriaID, Description) VALUES (-1, 'No eligibility criteria');
INSERT INTO tblDisturbanceEventCriteriaLookup (CriteriaID, CriteriaTypeID, CRValue) VALUES (-1, 17, -1);
INSERT INTO tblDisturbanceEventCriteriaLookup (CriteriaID, CriteriaTypeID, CRValue) VALUES (-1, 18, -1);
INSERT INTO tblDisturbanceEventCriteriaLookup (CriteriaID, CriteriaTypeID, CRValue) VALUES (-1, 29, -1);
INSERT INTO tblDisturbanceEventCriteriaLookup (CriteriaID, CriteriaTypeID, CRValue) VALUES (-1, 30, -1);
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (1, 'Minimum total biomass carbon');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (2, 'Maximum total biomass carbon');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (3, 'Minimum softwood merchantable carbon');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (4, 'Maximum softwood merchantable carbon');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (5, 'Minimum hardwood merchantable carbon');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (6, 'Maximum hardwood merchantable carbon');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (17, 'Minimum softwood age class');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (18, 'Maximum softwood age class');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (29, 'Minimum hardwood age class');
INSERT INTO tblDisturbanceEventCriteriaType (CriteriaTypeID, Name) VALUES (30, 'Maximum hardwood age class');
CREATE TRIGGER trgAgeClassDelete AFTER DELETE ON tblAgeClass BEGIN DELETE FROM tblAgeClassLookup WHERE AgeClassID = OLD.AgeClassID; END;
CREATE TRIGGER trgClassifiersDelete AFTER DELETE ON tblClassifiers BEGIN DELETE FROM tblClassifierValues WHERE ClassifierID = OLD.ClassifierID; END;
CREATE TRIGGER trgInventoryGroupDelete AFTER DELETE ON tblInventoryGroup BEGIN DELETE FROM tblInventoryGroupLookup WHERE InventoryGroupID = OLD.InventoryGroupID; END;
CREATE TRIGGER trgGCGroupDelete AFTER DELETE ON tblGCGroup BEGIN DELETE FROM tblGCGroupLookup WHERE GCGroupID = OLD.GCGroupID; END;
CREATE TRIGGER trgGCDelete AFTER DELETE ON tblGC BEGIN DELETE FROM tblGCSpecies WHERE GCID = OLD.GCID; DELETE FROM tblGCAssociation WHERE GCID = OLD.GCID; END;
CREATE TRIGGER trgDMDelete AFTER DELETE ON tblDM BEGIN DELETE FROM tblDMValuesLookup WHERE DMID = OLD.DMID; END;
