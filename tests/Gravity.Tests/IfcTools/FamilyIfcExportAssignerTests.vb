Imports Gravity.WPF.IfcTools

Namespace IfcTools
    ''' <summary>Revit's exportlayers-ifc-IAI.txt as FamilyIfcExportAssigner (used by 025) reads it.</summary>
    Public Class FamilyIfcExportAssignerTests

        ''' <summary>
        ''' Writes the text as exportlayers-ifc-IAI.txt under CommonApplicationData\Autodesk\RVT
        ''' plus the version, builds the assigner, then deletes the folder. Every test asserts on
        ''' the result after that delete, so the constructor has already read the file.
        ''' </summary>
        Private Shared Function Parse(Version As String, Text As String) As FamilyIfcExportAssigner
            Dim Folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Autodesk\RVT " & Version)
            Directory.CreateDirectory(Folder)
            Try
                File.WriteAllText(Path.Combine(Folder, "exportlayers-ifc-IAI.txt"), Text)
                Return New FamilyIfcExportAssigner(Version)
            Finally
                Directory.Delete(Folder, True)
            End Try
        End Function

        <Fact>
        Public Sub ReadsTheRowsAndSkipsBlankAndCommentLines()
            ' A unique version name keeps each test's folder apart from other tests and from any
            ' existing RVT folder.
            Dim Version = "T" & Guid.NewGuid().ToString("N")
            ' A comment line, a blank line, then rows of six tab-separated fields. An empty field
            ' between two tabs stays an empty string, as the Walls row shows.
            Dim A = Parse(Version, "# Revit IFC export layers" & vbLf & vbLf &
                                   "Walls" & vbTab & vbTab & "IfcWall" & vbTab & "3" & vbTab & vbTab & vbLf &
                                   "Doors" & vbTab & "Frame" & vbTab & "IfcDoor" & vbTab & "5" & vbTab & "Cut" & vbTab & "7" & vbLf)
            Assert.True(A.FileExist)
            Assert.True(A.Success)
            Assert.False(A.AsError)
            ' The comment and blank lines are skipped, which leaves two rows.
            Assert.Equal(2, A.DataIfc.Count)
            Assert.Equal({"Walls", "", "IfcWall", "3", "", ""},
                         {A.DataIfc(0).CategoryName, A.DataIfc(0).SubCategoryName, A.DataIfc(0).LayerName, A.DataIfc(0).ColorNumber, A.DataIfc(0).CutLayerName, A.DataIfc(0).CutLayerNumber})
            Assert.Equal("Frame", A.DataIfc(1).SubCategoryName)
            Assert.Equal("7", A.DataIfc(1).CutLayerNumber)
        End Sub

        <Fact>
        Public Sub StopsAtTheFirstMalformedLineAndReportsAMissingFile()
            ' The Floors line has only two fields, so reading stops there. The Walls row is kept,
            ' Roofs is never read, Success is false and the message names the bad line.
            Dim A = Parse("T" & Guid.NewGuid().ToString("N"),
                          "Walls" & vbTab & vbTab & "IfcWall" & vbTab & "3" & vbTab & vbTab & vbLf &
                          "Floors" & vbTab & "IfcSlab" & vbLf &
                          "Roofs" & vbTab & vbTab & "IfcRoof" & vbTab & "2" & vbTab & vbTab & vbLf)
            Assert.True(A.FileExist)
            Assert.False(A.Success)
            Assert.Single(A.DataIfc)
            Assert.Contains("Floors", A.MessageBuff.ToString())

            ' No file is written for this version, so FileExist and Success are false and there
            ' are no rows. FullFileName still gives the path that was looked for.
            Dim Missing = New FamilyIfcExportAssigner("T" & Guid.NewGuid().ToString("N"))
            Assert.False(Missing.FileExist)
            Assert.False(Missing.Success)
            Assert.Empty(Missing.DataIfc)
            Assert.EndsWith("exportlayers-ifc-IAI.txt", Missing.FullFileName)
        End Sub

        <Fact>
        Public Sub KeepsARowWhoseNameHoldsAnApostrophe()
            ' An apostrophe in the category name is kept as it is and does not make the row fail.
            Dim A = Parse("T" & Guid.NewGuid().ToString("N"),
                          "Appareils d'éclairage" & vbTab & vbTab & "IfcLightFixture" & vbTab & "4" & vbTab & vbTab & vbLf)
            Assert.True(A.Success)
            Assert.Single(A.DataIfc)
            Assert.Equal("Appareils d'éclairage", A.DataIfc(0).CategoryName)
        End Sub
    End Class
End Namespace
