' Holds the state that every form and module shares: constants, session values such as the user,
' security level and connection string, Office automation handles, per-card previous-value arrays,
' screen metrics and one instance of each data collection. Every field initializer runs once, when
' the module is first touched. Values such as EmployeeID, RTL, OSVersion and the working-area
' sizes are therefore snapshots from that moment, and later changes are not seen unless code
' assigns them again.
Imports Microsoft.Office.Interop
Module modPublic
    Public Const Logo As String = "CyraNia"
    Public OrgName As String
    Public UserName As String
    Public intSecurityLevel As Integer
    Public Locale As String
    ''' <summary>
    ''' Read from the per-user registry settings under the same section name as RegSection, falling
    ''' back to the given default when the key is absent; the literal and the constant must stay in
    ''' step.
    ''' </summary>
    Public EmployeeID As String = GetSetting("cyrania14", "defaults", "EmployeeID", "0000")
    Public Const RegSection As String = "cyrania14"
    ''' <summary>Card types: in letter, out letter, internal document.</summary>
    Public Enum enumDocType
        [In] = 1
        Out = 2
        OutNail = 4
    End Enum
    ''' <summary>The workgroup every user sees (section 1).</summary>
    Public Const CONST_GENERAL_SECTION As Integer = 1
    ''' <summary>tbMessages IDs of the Outlook task messages.</summary>
    Public Const MSG_CONFIRM_TASK_CREATION As Integer = 63
    Public Const MSG_FAILED_TASK_CREATION As Integer = 64
    Public appPath As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Computed by modLocalization while this module initializes, so that module must be usable
    ''' before anything here is first read.
    ''' </summary>
    Public RTL As Boolean = modLocalization.fnIsRTL()
    Public Department As String = "Home Computer"
    Public connStr As String
    Public SectionID As Integer
    Public VER As Integer
    Public DownloadURL As String = "http://www.dc.cyrania.example/downloads/"
    Public bolKeywordsRequired As Boolean
    Public bolAddKeywordsToSubject As Boolean
    Public strOldParent As String
    Public strOldCabinet As String
    Public strNodePath As String
    Public bolMove As Boolean
    Public bolCopy As Boolean
    ''' <summary>
    ''' Each name in a VB declaration list takes the As type that follows it, so both fields are
    ''' Integer; by the same rule txtCurrentLib on the next line is a String.
    ''' </summary>
    Public intNewFolder, intNewUpdate As Integer
    Public intCurrentID As Integer, intCurrentDocType As Integer, txtCurrentLib, txtCurrentSubject As String
    Public LastDocTypeFlag, LastFolderFlag, LastCabinetFlag As Integer, ShowSubFoldersFlag As Integer
    Public intSearchIndex As Integer
    'Office objects
    Public oOutlook As Outlook.Application
    Public olMail As Outlook.MailItem
    Public oWord As Word.Application
    Public oExcel As Excel.Application
    Public oWorkBook As Excel.Workbook
    Public oWorksheet As Excel.Worksheet
    Public oPowerpoint As PowerPoint.Application
    Public bolDirty As Boolean
    Public OldValue As String
    Public OldTextBox As TextBox
    'Active Card
    Public ActiveCard As Integer
    ''' <summary>
    ''' Declared without a type, so the field is Object holding a boxed 240; intMaxNoOfFolders below
    ''' is declared the same way.
    ''' </summary>
    Public intTimeOut = 240 'default timeout for WS 4 minutes

    Public Ver9Count As Integer = 500
    ''' <summary>
    ''' Val reads only the leading number, so a version string like 6.1.7601.65536 gives 6.1, which
    ''' is stored back as the text "6.1".
    ''' </summary>
    Public OSVersion As String = Val(My.Computer.Info.OSVersion)

    ''' <summary>
    ''' VB array bounds are inclusive, giving 7 by 3 elements.
    ''' </summary>
    Public arFolderTree(6, 2) As String
    Public intMaxNoOfFolders = 100000

    'Global variables to store previous value
    Public LogOnOldValue As String = ""
    Public EmployeeTemp As String = ""
    ''' <summary>
    ''' Each array has six slots, indexes 0 to 5, and all are String because the trailing As applies
    ''' to the whole list.
    ''' </summary>
    Public oldDATE(5), oldRECEIVED_DATE(5), oldSUBJECT(5), oldWRITER(5), oldFOLDER(5), oldREF(5), oldCLASSIFICATION(5), oldKEYWORDS(5), oldNOTE(5), oldDOCLIB(5), oldWORKGROUP(5), oldCARE_OF(5), oldFCARE_OF_DATE(5) As String
    Public dpColorGreen As Color = Color.Lime
    Public dpColorOrange As Color = Color.Orange
    Public dpColorRed As Color = Color.Red
    Public dpColorBlack As Color = Color.Black
    Public dpColorBlue As Color = Color.Blue
    Public dpColorYellow As Color = Color.Yellow

    ''' <summary>
    ''' These come from the primary screen's working area, which excludes the taskbar.
    ''' </summary>
    Public WorkingArea_W As Integer = My.Computer.Screen.WorkingArea.Width
    Public WorkingArea_H As Integer = My.Computer.Screen.WorkingArea.Height
    Public WorkingArea_X As Integer = My.Computer.Screen.WorkingArea.X
    Public WorkingArea_Y As Integer = My.Computer.Screen.WorkingArea.Y

    'Mail description
    Public dpTABLE_NAME As String
    Public dpEXT As String
    Public dpID As String
    Public dpDate As String
    Public dpSUBJECT As String
    Public dpFOLDER As String
    Public dpCLASSIFICATION As String
    Public dpWRITER As String
    Public dpDOC_LIB_NAME As String
    Public dpCARD_DESCRIPTION As String
    Public myDefaultLanguage As InputLanguage

    'help form generator
    Public HelpForm As String

    Public StartFolder As String
    Public StartCabinet As String
    Public StartSubject As String
    Public StartWriter As String
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until ReDim sizes it.
    ''' </summary>
    Public arKeywordID() As Integer
    Public arCaptions(1000) As String
    Public arCap(11) As String
    Public FavNo As Integer = 50

    Public objInLettersCollection As New InLettersCollection
    Public objDocLibCollection As New DocLibCollection
    Public objFolderCollection As New FolderCollection
    Public objSharedFoldersCollection As New SharedFoldersCollection
    Public objUserAccounts As New UserAcountCollection
    Public objKeywords As New KeywordCollection
    Public objKeywordCategories As New KeywordCategoriesCollection
    Public objMyKeywordsCollection As New MyKeywordsCollection
    Public objSectionCollection As New SectionCollection
    Public objSecurityLevelCollection As New SecurityLevelCollection
    Public objDocVersionsCollection As New DocVersionsCollection
    Public objPageSizeCollection As New PageSizeCollection
    Public objPixelTypeCollection As New PixelTypeCollection
    Public objTemplateLibCollection As New TemplateLibCollection
    Public objTemplateCollection As New TemplateCollection
    Public objAddresseeCollection As New AddresseeCollection
    Public objContactCollection As New ContactCollection
    Public objSendToCollection As New SendToCollection
    Public objFavoriteFoldersCollection As New FavoriteFoldersCollection
    Public objFavoriteDocsCollection As New FavoriteDocsCollection
    Public objSimilarWordsCollection As New SimilarWordsCollection
    Public objContactGroupCollection As New ContactGroupCollection
    ''' <summary>
    ''' Same type as objContactCollection but a separate instance.
    ''' </summary>
    Public objContactGroupMembersCollection As New ContactCollection
    Public objTALVENORCollection As New TALVENORCollection
    Public objCabinetCollection As New cabinetCollection
End Module
