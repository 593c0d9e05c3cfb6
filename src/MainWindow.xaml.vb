Imports System.Windows
Imports Microsoft.VisualBasic.FileIO
Class MainWindow
    Dim ChoiceSet As New DataTable
    Dim SelectedChoices() = {}
    Dim TotalChoiceSets = 0
    Dim Choice1 = ""
    Dim Choice2 = ""
    Dim CurrentSetText1 As String = ""
    Dim CurrentSetText2 As String = ""
    Dim QuestionChoice = 0
    Dim WhoseTurn As Integer = 0
    Dim PlayerQSelector = 0
    ''' <summary>
    ''' The CSV path is relative to the working directory, and a missing file closes the program
    ''' before any round.
    ''' </summary>
    Public Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        If FileIO.FileSystem.FileExists("ChoiceSets.csv") Then
            Using MyReader As New TextFieldParser("ChoiceSets.csv")
                MyReader.TextFieldType = FieldType.Delimited
                MyReader.SetDelimiters(",")
                ' Quotes are not parsed, so a comma inside option text splits it into an extra
                ' field.
                MyReader.HasFieldsEnclosedInQuotes = False
                ' Exactly two columns: a row with more than two fields makes Rows.Add throw, and
                ' fewer leaves the rest blank.
                ChoiceSet.Columns.Add(Choice1)
                ChoiceSet.Columns.Add(Choice2)
                While Not MyReader.EndOfData
                    'uses fields from text file in Choice1 and Choice2 columns
                    Dim data = MyReader.ReadFields()

                    ChoiceSet.Rows.Add(data)
                End While
                ' Highest row index, so 10 rows gives 9.
                TotalChoiceSets = ChoiceSet.Rows.Count - 1
            End Using
        Else
            MessageBox.Show("Choice sets file is missing.")
            End
        End If
    End Sub
    Private Sub SkipBtn_Click(sender As Object, e As RoutedEventArgs) Handles SkipBtn.Click
        ' generates a random question and sets which player will be questioned
        Randomize()
        ' Rnd is in [0,1), so this picks rows 1 to TotalChoiceSets and row 0 is never drawn. With
        ' 10 rows the pick is 1 to 9.
        QuestionChoice = Int(TotalChoiceSets * Rnd()) + 1
        ' Ranges from 1 to NumOfPlayers, hence the - 1 when indexing Players below.
        PlayerQSelector = Int((NumOfPlayers) * Rnd()) + 1
        ' once players are sent to main screen of game they need to click start to activates buttons and choice sets, also changing text on skip button
        If GameStarted = False Then
            GameStarted = True
            SkipBtn.Content = "Skip"
            Option1Btn.Visibility = Visibility.Visible
            Option2Btn.Visibility = Visibility.Visible
            Choice1Txt.Visibility = Visibility.Visible
            Choice2Txt.Visibility = Visibility.Visible
            OrTxt.Visibility = Visibility.Visible
            RectL.Opacity = 100
            RectR.Opacity = 100
        End If
        ' starts next round of game when final player votes, if block checks game has started, game has not just begun and skip button is not at start
        ' next block sets turn to 0, randomizes question and player, changes skip button to normal mode, hides list boxes and clears previous game lists
        If GameStarted = True And SkipBtn.Content IsNot " Start! " Then
            ' Skipping mid-round restarts voting from the first player and discards the votes
            ' already listed.
            WhoseTurn = 0
            QuestionChoice = Int(TotalChoiceSets * Rnd()) + 1
            PlayerQSelector = Int((NumOfPlayers) * Rnd()) + 1
            SkipBtn.Content = " Skip "
            PlayersForChoice1.Visibility = Visibility.Hidden
            PlayersForChoice2.Visibility = Visibility.Hidden
            PlayersForChoice1.Items.Clear()
            PlayersForChoice2.Items.Clear()
            Option1Btn.Visibility = Visibility.Visible
            Option2Btn.Visibility = Visibility.Visible
        End If
        ' displays next player for voting turn
        HeaderLbl.Content = Players(WhoseTurn) + ", would you rather..."

        SelectedChoices = ChoiceSet.Rows(QuestionChoice).ItemArray
        OrTxt.Visibility = Visibility.Visible
        ' This block reads text from ChoiceSets datatable, checks if it contains <player>, replaces <player> with actual player name.
        Choice1Txt.Text = SelectedChoices.GetValue(0).ToString()
        ' The match is case-sensitive, and both options name the same randomly picked player.
        If Choice1Txt.Text.Contains("<Player>") = True Then
            Choice1Txt.Text = Choice1Txt.Text.Replace("<Player>", Players(PlayerQSelector - 1))
        End If
        Choice2Txt.Text = SelectedChoices.GetValue(1).ToString()
        If Choice2Txt.Text.Contains("<Player>") = True Then
            Choice2Txt.Text = Choice2Txt.Text.Replace("<Player>", Players(PlayerQSelector - 1))
        End If
    End Sub

    Private Sub Option1Btn_Click(sender As Object, e As RoutedEventArgs) Handles Option1Btn.Click
        ' moves to next player if there is more than 1 left
        If WhoseTurn < NumOfPlayers Then
            ' moves current player to listbox 1 (for option 1) and increases WhoseTurn variable by 1
            PlayersForChoice1.Items.Add(Players(WhoseTurn))
            WhoseTurn += 1
            ' changes player name for vote
            HeaderLbl.Content = Players(WhoseTurn) + ", would you rather..."
        End If
        ' sets block of code to check if it is last turn
        If WhoseTurn = NumOfPlayers Then
            HeaderLbl.Content = "Here are the results!"
            OrTxt.Visibility = Visibility.Hidden
            PlayersForChoice1.Visibility = Visibility.Visible
            PlayersForChoice2.Visibility = Visibility.Visible
            Option1Btn.Visibility = Visibility.Hidden
            Option2Btn.Visibility = Visibility.Hidden
            SkipBtn.Content = " Next "
        End If
    End Sub

    ''' <summary>
    ''' Mirrors Option1Btn_Click, so keep both handlers in step.
    ''' </summary>
    Private Sub Option2Btn_Click(sender As Object, e As RoutedEventArgs) Handles Option2Btn.Click
        ' moves to next player if there is more than 1 left
        If WhoseTurn < NumOfPlayers Then
            ' moves current player to listbox 2 (for option 2) and increases WhoseTurn variable by 1
            PlayersForChoice2.Items.Add(Players(WhoseTurn))
            WhoseTurn += 1
            ' changes player name for vote
            HeaderLbl.Content = Players(WhoseTurn) + ", would you rather..."
        End If
        ' block of code to check if the turn is last
        If WhoseTurn = NumOfPlayers Then
            HeaderLbl.Content = "Here are the results!"
            OrTxt.Visibility = Visibility.Hidden
            PlayersForChoice1.Visibility = Visibility.Visible
            PlayersForChoice2.Visibility = Visibility.Visible
            Option1Btn.Visibility = Visibility.Hidden
            Option2Btn.Visibility = Visibility.Hidden
            SkipBtn.Content = " Next "
        End If
    End Sub
End Class
