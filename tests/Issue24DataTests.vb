''' <summary>
''' Finds in the library's image cache and language packs (issue 24).
''' </summary>
Public Class Issue24DataTests
    ''' <summary>
    ''' Key of the test image; RaceTable reacts only to reads of this key.
    ''' </summary>
    Private Shared ReadOnly CODE As String = "issue24race"

    ''' <summary>
    ''' The image table, with a hook: when the background loader reads CODE, another thread
    ''' replaces that image (as a language change does on the UI thread) before the loader goes on.
    ''' </summary>
    Private Class RaceTable
        Inherits Hashtable
        ''' <summary>
        ''' A one-shot action. It is cleared before its thread starts, so only the first matching
        ''' read runs it, and the replacement's own reads of the table pass straight through.
        ''' </summary>
        Public Replace As Threading.ThreadStart
        Default Public Overrides Property Item(ByVal key As Object) As Object
            Get
                ' The value is taken before the replacement runs, so the loader goes on with the
                ' old path; this is the race under test.
                Dim loValue As Object = MyBase.Item(key)
                ' Only reads on the thread named "Image loader" trigger the hook; reads from the
                ' test thread or from the replacement thread do not.
                If Replace IsNot Nothing AndAlso CODE.Equals(key) AndAlso Threading.Thread.CurrentThread.Name = "Image loader" Then
                    Dim loReplace As New Threading.Thread(Replace)
                    Replace = Nothing
                    loReplace.Start()
                    ' A replacement that must wait for the loader is let through after a second.
                    loReplace.Join(1000)
                End If
                Return loValue
            End Get
            Set(ByVal value As Object)
                MyBase.Item(key) = value
            End Set
        End Property
    End Class

    Private Shared Function _Field(ByVal vsName As String) As Reflection.FieldInfo
        Return GetType(ImageManager).GetField(vsName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
    End Function

    ''' <summary>
    ''' Writes a blank square JPEG; sizes 2 and 3 tell the old and new images apart by their Width.
    ''' </summary>
    Private Shared Function _Jpeg(ByVal vsPath As String, ByVal viSize As Integer) As String
        Using loBitmap As New System.Drawing.Bitmap(viSize, viSize)
            loBitmap.Save(vsPath, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return vsPath
    End Function

    <Fact>
    Public Sub ImageReplacedWhileThePreloadRunsIsNotOverwritten()
        ' A first GetImage call may start the preload, so the test waits up to 30 seconds for it
        ' to end and keep it off the swapped table.
        ImageManager.GetImage("na")
        Dim loLoader As Threading.Thread = CType(_Field("oLoadingThread").GetValue(Nothing), Threading.Thread)
        If loLoader IsNot Nothing Then Assert.True(loLoader.Join(30000))

        Dim lsFolder As String = Path.Combine(Path.GetTempPath(), "issue24images")
        Directory.CreateDirectory(lsFolder)
        Dim lsOld As String = _Jpeg(Path.Combine(lsFolder, "old.jpg"), 2)
        Dim lsNew As String = _Jpeg(Path.Combine(lsFolder, "new.jpg"), 3)

        ' The original table is copied into a RaceTable so every other image stays available, and
        ' CODE is then added with the old path.
        Dim loOriginal As Hashtable = CType(_Field("_oImages").GetValue(Nothing), Hashtable)
        Dim loTable As New RaceTable
        For Each loEntry As DictionaryEntry In loOriginal
            loTable(loEntry.Key) = loEntry.Value
        Next
        loTable(CODE) = lsOld
        Dim loReplaced As New Threading.ManualResetEvent(False)
        loTable.Replace = Sub()
                              ImageManager.ReplaceImage(CODE, lsNew)
                              loReplaced.Set()
                          End Sub
        _Field("_oImages").SetValue(Nothing, loTable)
        Try
            ' The preload runs once per process; it is started again over this table.
            _Field("oLoadingThread").SetValue(Nothing, Nothing)
            ImageManager.PreLoadImage()
            loLoader = CType(_Field("oLoadingThread").GetValue(Nothing), Threading.Thread)
            Assert.True(loLoader.Join(30000))
            ' Both the loader and the replacement must have finished before the image is read.
            Assert.True(loReplaced.WaitOne(30000))

            ' Width 3 means the new image. The loader still holds the 2-pixel path it read before
            ' the replacement and must not write it back over the replaced entry.
            Assert.Equal(3, ImageManager.GetImage(CODE).Width)
        Finally
            ' The real table is put back, and CODE is removed from _oOriginalImage so no entry for
            ' the test image remains.
            _Field("_oImages").SetValue(Nothing, loOriginal)
            CType(_Field("_oOriginalImage").GetValue(Nothing), Hashtable).Remove(CODE)
        End Try
    End Sub

    <Fact>
    Public Sub LanguagePackWithEscapedTextIsSavedAndReadAgain()
        Database.PreLoadXml(False)
        Dim lsFolder As String = Path.Combine(System.Windows.Forms.Application.StartupPath, "Lang", "Ampack")
        Directory.CreateDirectory(lsFolder)
        ' The text uses XML entities, which reading must turn back into plain characters.
        File.WriteAllText(Path.Combine(lsFolder, "main.xml"), "<LanguagePack><LangName>Ampack</LangName><Dictionnary><Text c=""issue24Amp"">Save &amp; exit &lt;now&gt;</Text></Dictionnary></LanguagePack>")
        Try
            Current.ChangeLang("Ampack")
            Assert.Equal("Save & exit <now>", PriraFen.Language.GetText("issue24Amp"))
            ' The unescaped text is written back here. Reading it again must give the same string,
            ' so "&" and "<" have to be escaped once more for main.xml to stay well-formed XML.
            Database.LanguagePackSave(True, Current.CurrentLanguagePack())

            Dim loPack As LanguagePack = Database.LanguagePackLoad(True)
            Assert.Equal("Save & exit <now>", CType(loPack.Dictionnary("issue24Amp"), ValueDescription).Value)
        Finally
            Current.ChangeLang("English")
            Directory.Delete(lsFolder, True)
        End Try
    End Sub
End Class
