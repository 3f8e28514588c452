''' <summary>
''' Lets the user pick an .xlsx language archive and passes it to CaricaCataloghiLingua together
''' with DirLingue and "MPJ". It then rebuilds ParametriLingua from the same directory and lists the
''' languages it finds in ListBox5.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' CreateDirectory returns the existing folder if present. The trailing separator is needed
    ''' because ParametriLingua joins directory and file names by concatenation.
    ''' </summary>
    Dim DirLingue As String = IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "Lingue")).FullName + IO.Path.DirectorySeparatorChar
    Private Lingue_tmp As ParametriLingua
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        MessageBox.Show("Attenzione! l'archivio non verrà analizzato, ma solo caricato. Eventuali errori di compilazione potranno rendere il software instabile")
        Dim NomeFileLingua As String
        With OpenFileDialog1
            .Filter = "Archivio lingue|*.xlsx"
            .FilterIndex = 1
            .RestoreDirectory = True
            .InitialDirectory = DirLingue
            Dim result As DialogResult = .ShowDialog()
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
            If .FileName <> "" Then
                NomeFileLingua = .FileName
            Else
                Exit Sub
            End If
            Dim Ext As String
            Ext = NomeFileLingua.Substring(NomeFileLingua.LastIndexOf(".") + 1, NomeFileLingua.Length - NomeFileLingua.LastIndexOf(".") - 1)
        End With
        ' Constructing the object does all the work with the chosen file; the instance is dropped
        ' immediately afterwards.
        Dim CatLingue_tmp As New CaricaCataloghiLingua(DirLingue, "MPJ", NomeFileLingua)
        CatLingue_tmp = Nothing
        Lingue_tmp = Nothing
        ' The language index is re-read so the list shows the directory's state after the archive
        ' was processed.
        Lingue_tmp = New ParametriLingua(DirLingue)
        caricaListCataloghi()

    End Sub
    Public Sub caricaListCataloghi()
        Try
            ListBox5.Items.Clear()
            ' The empty Catch hides failures such as an index whose arrays are Nothing, leaving
            ' the list partly filled.
            For i = 0 To Lingue_tmp.indiceLingue.noLingue - 1
                ListBox5.Items.Add(Format(Lingue_tmp.indiceLingue.Strlingue(i), ""))
            Next
            ListBox5.Items.Add("versione: " + Lingue_tmp.indiceLingue.versione)
        Catch
        End Try
    End Sub
End Class
