-- Added to the input writers' test project (tests/Retrievers.Tests/Project.sql, simulation 1): the rules version the simulation composer sets, and a second simulation, processed, with results.
UPDATE tblSimulation SET RulesVersionID = 4
INSERT INTO tblSimulation (SimulationID, Name, Description, RunID, StandInitID, NumberOfYearsInTimestep, RulesVersionID, ResultsDBName, ResultsDBPath) VALUES (2, 'Simulation B', 'Processed', 1, 1, 1, 4, 'B.mdb', 'Results')
