' Report types (Options.ReportType) whose engine run reports no classifiers (model.inf classifier switches 0).
Public Enum SimType
    Nothing_Like_Current_Condition = 4
    Classifier_Set_CCResult = 5
    AGB_Biomass_Yield = 8
    Nothing_with_Inventory_Generation_Set = 9
End Enum
