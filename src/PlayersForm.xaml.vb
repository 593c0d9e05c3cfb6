' Collects player names in a list box; Start opens the game window, copies the names into the
' shared Players array and their count into NumOfPlayers, then closes this form.
Imports System.Windows
Imports System.Windows.Controls

Public Class PlayersForm

    Private Sub AddBtn_Click(sender As Object, e As RoutedEventArgs) Handles AddBtn.Click

        If PlayerNameTxt.Text = "" Then
            'error
            MessageBox.Show("You must type a name to add a player.")
        Else
            ' Only an exactly empty name is rejected, so duplicates and whitespace-only names are
            ' added.
            PlayersList.Items.Add(PlayerNameTxt.Text)
            PlayerNameTxt.Text = ""
        End If

    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        PlayersList.Items.Remove(PlayersList.SelectedItem)
    End Sub


    Public Sub StartBtn_Click(sender As Object, e As RoutedEventArgs) Handles StartBtn.Click
        If PlayersList.Items.Count = 0 Then
            'error
            MessageBox.Show("You need to add at least one player to start the game.")
        Else
            'start game
            Dim gameWindow As New MainWindow()
            gameWindow.Show()

            ' An upper bound of Count gives Count+1 slots, e.g. 3 players fill indexes 0 to 2 and
            ' leave 3 unset, so NumOfPlayers holds the real count.
            ReDim Players(PlayersList.Items.Count)
            PlayersList.Items.CopyTo(Players, 0)

            NumOfPlayers = PlayersList.Items.Count
            Me.Close()

        End If

    End Sub


End Class
