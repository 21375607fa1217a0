''' <summary>
''' Holds one file's name, folder, size and creation date, plus its contents as Base64 text. SetData
''' and GetData convert between bytes and that text, and the Base64Data property reads and writes
''' the same field directly.
''' </summary>
Public Class FileSizeDate
    Private sFileName As String = String.Empty
    Private sFolder As String = String.Empty
    Private iSize As Long
    Private dtCreatedDate As Date
    Private sBase64Data As String

    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            sFileName = Value
        End Set
    End Property
    Public Property Folder() As String
        Get
            Return sFolder
        End Get
        Set(ByVal Value As String)
            sFolder = Value
        End Set
    End Property
    ''' <summary>
    ''' A file at the root has no folder, so its path still begins with a backslash. For example,
    ''' Folder "" with FileName "a.txt" gives "\a.txt", and Folder "data" gives "data\a.txt".
    ''' </summary>
    Public ReadOnly Property FolderAndFileName() As String
        Get
            If Folder.Length = 0 Then
                Return "\" & FileName
            Else
                Return Folder & "\" & FileName
            End If
        End Get
    End Property
    Public Property Size() As Long
        Get
            Return iSize
        End Get
        Set(ByVal Value As Long)
            iSize = Value
        End Set
    End Property
    Public Property CreatedDate() As Date
        Get
            Return dtCreatedDate
        End Get
        Set(ByVal Value As Date)
            dtCreatedDate = Value
        End Set
    End Property
    Public Property Base64Data() As String
        Get
            Return sBase64Data
        End Get
        Set(ByVal Value As String)
            sBase64Data = Value
        End Set
    End Property
    ''' <summary>
    ''' Bytes {1, 2, 3} are stored as "AQID", and GetData turns that text back into the same bytes.
    ''' </summary>
    Public Sub SetData(ByVal voData() As Byte)
        sBase64Data = Convert.ToBase64String(voData)
    End Sub
    Public Function GetData() As Byte()
        Return Convert.FromBase64String(sBase64Data)
    End Function
End Class
