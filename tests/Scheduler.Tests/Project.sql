-- Added to the input writers' test project (tests/Retrievers.Tests/Project.sql, simulation 1): the rules version the simulation composer sets, a second simulation, processed, with results, and a hardwood stand.
UPDATE tblSimulation SET RulesVersionID = 4
INSERT INTO tblSimulation (SimulationID, Name, Description, RunID, StandInitID, NumberOfYearsInTimestep, RulesVersionID, ResultsDBName, ResultsDBPath) VALUES (2, 'Simulation B', 'Processed', 1, 1, 1, 4, 'B.mdb', 'Results')
-- The hardwood stand: curve 2 of species type 2 (Hardwood) for the Aspen classifier set, in an inventory group of its own.
INSERT INTO tblGC (GCID, Name, ClassifierSetID, DefaultSPUGroup, Managed, MaxAge) VALUES (2, 'Aspen', 2, 1, 0, 40)
INSERT INTO tblGCSpecies (GCSpeciesID, GCID, GCType, SpeciesTypeID, MerchantabilityID, SpeciesComposition) VALUES (2, 2, 1, 2, 1, 100)
INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 10, 10)
INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 20, 40)
INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 30, 80)
INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 40, 90)
INSERT INTO tblGCAssociation (SPUGroupGrowthScenarioID, ClassifierSetID, GCID) VALUES (1, 2, 2)
INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, Delay, LandClass, PolygonID, IsNonForest) VALUES (4, 2, 2, 30, 40, 0, 0, -1, 0)
INSERT INTO tblInventoryGroup (InventoryGroupID, Name) VALUES (3, 'Aspen')
INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (3, 4)
INSERT INTO tblStandInitHistoricGCLookup (StandInitGCAssumptionID, InventoryGroupID, HistoricGCID, LastPassGCID) VALUES (1, 3, 2, 2)
INSERT INTO tblStandInitDistScenarioLookup (StandInitDistAssumptionID, InventoryGroupID, HistoricDistTypeID, LastPassDistTypeID) VALUES (1, 3, 1, 1)
