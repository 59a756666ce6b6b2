''' <summary>
''' Filter argument for ISLIKBrowser2.Browse selecting branch, leaf or flat results.
''' </summary>
Public Enum BrowseFilterTypesEnum
    sdaBrowseTypeBranch = 1
    sdaBrowseTypeLeaf = 2
    sdaBrowseTypeFlat = 3
End Enum
