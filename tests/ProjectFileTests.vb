Imports System.Windows.Forms
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' A value that notes when a BinaryFormatter builds it. A project file holding one is not a project.
''' </summary>
<Serializable>
Public Class NotAProject
    ''' <summary>
    ''' Set by the OnDeserialized callback, so it turns true only if a formatter actually built an
    ''' instance.
    ''' </summary>
    Public Shared Built As Boolean

    <OnDeserialized>
    Private Sub Deserialized(ByVal context As StreamingContext)
        Built = True
    End Sub
End Class

''' <summary>
''' Saved projects, written and read by the batch windows' own methods.
''' </summary>
Public Class ProjectFileTests

    ''' <summary>
    ''' Writes the same Base64 text form the windows write, so their load methods read it as they
    ''' would read a project.
    ''' </summary>
    Private Sub WriteObject(ByVal FileName As String, ByVal Value As Object)
        Dim ms As New MemoryStream
        Dim bf As New BinaryFormatter
        bf.Serialize(ms, Value)
        File.WriteAllText(FileName, Convert.ToBase64String(ms.ToArray))
    End Sub

    <Fact>
    Public Sub AProjectLoadsBackAndAFileHoldingAnythingElseIsRefusedUnbuilt()
        Using work As New WorkFolder, form As New frmMKVExtractInTShed
            Dim project As String = work.Item("movies.ts3")
            CallPrivate(form, "InitDataTable")
            Dim row As DataRow = CType(CallPrivate(form, "LoadMKVFile", work.Item("movie.mkv")), DataRow)
            row("MKV") = New MKVForMKVExtract With {.ExtractVideo = True, .VideoTrackID = "1"}
            form.txtDest.Text = work.Item("out")
            CallPrivate(form, "WriteBinaryProjectData", project)
            CallPrivate(form, "WriteBinaryNonDataTableData", project)
            ' Cleared so the check below proves the folder came back from the _NDT.dat.
            form.txtDest.Text = ""

            CallPrivate(form, "LoadBinaryProjectData", project)
            CallPrivate(form, "LoadBinaryNonDataTableData", project)
            Dim loaded As DataTable = CType(GetPrivate(form, "dt"), DataTable)
            Assert.Equal("1", CType(loaded.Rows(0)("MKV"), MKVForMKVExtract).VideoTrackID)
            Assert.Equal(work.Item("out"), form.txtDest.Text)

            NotAProject.Built = False
            WriteObject(project, New NotAProject)
            ' This is the name LoadBinaryNonDataTableData derives from movies.ts3.
            WriteObject(work.Item("movies_NDT.dat"), New NotAProject)
            For Each window As Form In New Form() {form, New frmQuencInTShed, New frmHCencInTShed, New frmFFMpegInTShed}
                ' Reflection wraps the load method's own exception in TargetInvocationException.
                ' Each of the four windows must refuse the file.
                Assert.Throws(Of Reflection.TargetInvocationException)(Sub() CallPrivate(window, "LoadBinaryProjectData", project))
            Next
            Assert.Throws(Of Reflection.TargetInvocationException)(Sub() CallPrivate(form, "LoadBinaryNonDataTableData", project))
            ' Still false, so the refusal came before the object was built.
            Assert.False(NotAProject.Built)
        End Using
    End Sub

End Class
