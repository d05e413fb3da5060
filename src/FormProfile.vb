''' <summary>
''' Shows a list of profile names and reports which one the user chose to open or delete. The caller
''' hands over the names with setArray before the form loads. Each name becomes one list item, so an
''' item's index matches its position in the array. After the form closes, the caller reads
''' m_nAction (1 open, 2 delete, -1 nothing chosen) and m_nPos (the item index).
''' </summary>
Public Class FormProfile
    Private m_ProfileArray As String()
    Public m_nAction As Integer
    Public m_nPos As Integer
    Private Sub FormProfile_Load(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim lvi As ListViewItem

        ' Starting at -1 means closing the form without a menu action reports that nothing was
        ' chosen.
        m_nAction = -1
        ' setArray must have been called before Load, otherwise m_ProfileArray is Nothing and
        ' reading Length throws.
        For i = 0 To m_ProfileArray.Length - 1
            lvi = New ListViewItem(m_ProfileArray(i))
            lvProfiles.Items.Add(lvi)
        Next
    End Sub
    Public Sub setArray(ByVal arr As String())
        m_ProfileArray = arr
    End Sub

    Private Sub MenuOpenProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOpenProfile.Click
        If (Me.lvProfiles.Items.Count <= 0) Then
            MessageBox.Show("There is no profile yet" + vbCrLf + vbCrLf)
            Exit Sub
        End If
        m_nAction = -1
        Try
            ' When no item has focus, FocusedItem is Nothing and reading Index throws, so the user
            ' sees the "No profile selected" message.
            m_nPos = lvProfiles.FocusedItem.Index
            If (m_nPos >= 0) Then
                m_nAction = 1
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("No profile selected" + vbCrLf + vbCrLf)
        End Try
    End Sub

    Private Sub MenuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDelete.Click
        If (Me.lvProfiles.Items.Count <= 0) Then
            MessageBox.Show("There is no profile yet" + vbCrLf + vbCrLf)
            Exit Sub
        End If

        m_nAction = -1
        Try
            m_nPos = lvProfiles.FocusedItem.Index
            If (m_nPos >= 0) Then
                ' This matches the open handler except that it reports action 2, so the caller
                ' deletes the item instead of opening it.
                m_nAction = 2
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("No profile selected" + vbCrLf + vbCrLf)
        End Try
    End Sub

    Private Sub lvProfiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvProfiles.SelectedIndexChanged
        Dim s As String
        Dim item As ListViewItem

        Try
            ' An empty selection makes SelectedIndices(0) throw, and the handler ignores that.
            item = lvProfiles.Items(lvProfiles.SelectedIndices(0))
            s = ""
        Catch ex As Exception
        End Try
    End Sub
End Class
