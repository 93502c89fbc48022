' Column names of the SVL tables the loader fills, in their table order.
Public Class fld_Names
    Public Class tblSVLAttributes
        ''' <summary>
        ''' Holds 28 names, with SVOID first. Each name's position in the array is its column
        ''' position in the table, so a name must not be moved on its own.
        ''' </summary>
        Public Shared Ar_tblSVLAttributes As String() = {"SVOID", "StandInitID", "SPUID", "SVOArea", "CreationDisturbance", "YearsSinceLastDist", "YearsSinceLUC", _
            "TotalSoilPoolCarbon", "VFSoilPoolC_AG", "VFSoilPoolC_BG", "FSoilPoolC_AG", "FSoilPoolC_BG", "MSoilPoolC", "SSoilPoolC_AG", "SSoilPoolC_BG", _
            "StemSnagPoolC_SW", "BranchSnagPoolC_SW", "StemSnagPoolC_HW", "BranchSnagPoolC_HW", "BlackCPool", "PSoilPoolC", "ClassifierSetID", _
            "UNFCCForestType", "isKF33", "UNFCCCYear", "isKF34", "UNFCCProjectType", "projectID"}
    End Class
    ''' <summary>
    ''' Nested classes keep each table's column list under that table's name.
    ''' </summary>
    Public Class tblSVLBySpeciesType
        ''' <summary>
        ''' Holds 15 names. SVOID and SpeciesTypeID come first, then the state columns, then the
        ''' biomass carbon columns.
        ''' </summary>
        Public Shared Ar_tblSVLBySpeciesType As String() = {"SVOID", "SpeciesTypeID", "StandInitID", "Age", "YearsInState", "GCID", "MgmtTypeID", "MaturityTypeID", _
            "MerchantableBiomassCarbon", "FoliageBiomassCarbon", "OtherBiomassCarbon", "SubMerchantableBiomassCarbon", "CoarseRootBiomassCarbon", "FineRootBiomassCarbon", "TotalBiomassCarbon"}
    End Class
End Class
