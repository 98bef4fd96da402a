Namespace Global.PCL

    Public Class MyClsIcon
        Public Enum IconSize
            Small = 16
            Large = 32
        End Enum

        ''' <summary>
        ''' The icon of the file at this size, or Nothing when the file has none. The third
        ''' argument is not used; every caller passes "".
        ''' </summary>
        Public Shared Function GetDefaultIcon(ByVal FilePath As String, ByVal Size As IconSize, ByVal x As String) As Icon
            Try
                Return New Icon(Icon.ExtractAssociatedIcon(FilePath), Size, Size)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

    Public Class ListViewMoveToNext
        ''' <summary>
        ''' Removes the selected row and selects the row that takes its place, or the last row when
        ''' the removed one was last.
        ''' </summary>
        Public Shared Sub DeleteMoveToNext(ByVal ListViewName As ListView)
            Dim index As Integer = ListViewName.SelectedItems(0).Index
            ListViewName.Items.RemoveAt(index)
            If ListViewName.Items.Count > 0 Then
                ListViewName.Items(Math.Min(index, ListViewName.Items.Count - 1)).Selected = True
            End If
        End Sub
    End Class
End Namespace
