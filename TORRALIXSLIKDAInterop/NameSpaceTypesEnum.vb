''' <summary>
''' Namespace layout reported by ISLIKBrowser2.QueryOrganization: hierarchical (1) or flat (2).
''' </summary>
Public Enum NameSpaceTypesEnum
    sdaNSTypeHierarchical = 1
    sdaNSTypeFlat = 2
End Enum
