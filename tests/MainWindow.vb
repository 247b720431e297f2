Imports BrainSchool
Imports Imaging

''' <summary>
''' Opens the main window as Sub Main does, on a fresh data file in the program's folder.
''' </summary>
Public Module MainWindow
    Public Function Open() As frmBrainSchool
        AppState.AppFolder = System.IO.Path.GetDirectoryName(GetType(frmBrainSchool).Assembly.Location)
        System.IO.File.Delete(frmBrainSchool.DataFilePath())
        Dim form As New frmBrainSchool()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Reopens the window on the data file the last one left, as a restart does.
    ''' </summary>
    Public Function Restart(ByVal form As frmBrainSchool) As frmBrainSchool
        form.Dispose()
        AppState.RowCount = 0
        Dim again As New frmBrainSchool()
        again.Show()
        Application.DoEvents()
        Return again
    End Function

    ''' <summary>
    ''' Clicks the item and returns the caption of the message box it shows, closing the box.
    ''' </summary>
    Public Function MessageCaption(ByVal item As MenuItem) As String
        Dim caption As String = Nothing
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each open As Form In Application.OpenForms
                                        If open.Modal Then
                                            caption = open.Text
                                            open.Close()
                                            closer.Stop()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        item.PerformClick()
        closer.Dispose()
        Return caption
    End Function
End Module
