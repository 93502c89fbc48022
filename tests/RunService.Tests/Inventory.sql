-- This suite's inventory on the input writers' test project (Project.sql): two forest stands in the two SPUs and a non-forest stand, and a second simulation of the same run.
DELETE FROM tblInventoryGroupLookup
DELETE FROM tblInventory
INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, Delay, LandClass, PolygonID, IsNonForest) VALUES (1, 1, 1, 40, 250, 0, 0, -1, 0)
INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, Delay, LandClass, PolygonID, IsNonForest) VALUES (2, 2, 1, 15, 80, 0, 0, -1, 0)
INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, Delay, LandClass, PolygonID, IsNonForest) VALUES (3, 2, 2, 0, 20, 0, 0, -1, 1)
INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (1, 1)
INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (1, 2)
INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (2, 3)
INSERT INTO tblSimulation (SimulationID, Name, Description, RunID, StandInitID, NumberOfYearsInTimestep) VALUES (2, 'Second simulation', 'through the service', 1, 1, 1)
