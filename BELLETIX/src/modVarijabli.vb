''' <summary>
''' Holds shared application state: the site name, two lists of 64-bit reader IDs, the sync folder
''' and ZIP password that subGetSettings and subSaveSettings persist, OEM branding text and the help
''' file path.
''' </summary>
Module modVarijabli

    Friend SiteName As String

    Friend listWatchedReaders As New List(Of ULong)
    Friend listAllWatchedReaders As New List(Of ULong)

    ''' <summary>
    ''' Both fields start as empty strings, so they are never Nothing before subGetSettings loads
    ''' them.
    ''' </summary>
    Friend SyncOptions As stDBSync = New stDBSync With {.Folder = "", .ZIPPassword = ""}

    Friend OEM As New OEMSettings

    Friend HelpFile As String

    Friend Structure OEMSettings
        Friend SoftwareName As String
        Friend AccessAppName As String
        Friend Company As String
        Friend CompanyWeb As String
        Friend UpdateURL As String
        Friend DownloadFolder As String
    End Structure

    Friend Structure stDBSync
        Public Folder As String
        Public ZIPPassword As String
    End Structure

End Module
