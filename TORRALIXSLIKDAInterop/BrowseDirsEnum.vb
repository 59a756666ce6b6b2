''' <summary>
''' Direction argument for ISLIKBrowser2.ChangeBrowsePosition: up, down, or to a given branch.
''' </summary>
Public Enum BrowseDirsEnum
    sdaBrowseUp = 1
    sdaBrowseDown = 2
    sdaBrowseTo = 3
End Enum
