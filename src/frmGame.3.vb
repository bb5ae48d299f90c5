Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Methods - private"
    ''' <summary>
    ''' Each control on the named page turns white when its Tag DataSet holds a positive value for
    ''' the checked field, and black otherwise. A Tag that is not a DataSet makes CType throw, and
    ''' the empty Catch skips that control, so it keeps its current colour.
    ''' </summary>
    Private Sub ColorPageControls()
        Dim ctrl As Control

        For Each ctrl In GetGameNavigator().Pages(StringTable.GetString(-820913152)).Controls
            Try
                If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                    ctrl.ForeColor = Color.White
                Else
                    ctrl.ForeColor = Color.Black
                End If
            Catch : End Try
        Next
    End Sub

    Private Sub ColorNamedControls()
        Dim ctrl As Control

        ' Colours only the controls whose names start with one of four prefixes, using the same
        ' white or black rule as ColorPageControls.
        For Each ctrl In GetGameNavigator().Pages(StringTable.GetString(-820913152)).Controls
            ' Checking the length first keeps Substring from throwing on short names. Because the
            ' test is strictly greater, a name that equals the prefix exactly is not matched.
            If ctrl.Name.Length > 13 AndAlso ctrl.Name.Substring(0, 13) = StringTable.GetString(-820918021) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If

            ' The prefix tests are separate Ifs, not ElseIf. A name matching more than one prefix
            ' is coloured more than once, with the same result each time.
            If ctrl.Name.Length > 9 AndAlso ctrl.Name.Substring(0, 9) = StringTable.GetString(-820918041) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If

            If ctrl.Name.Length > 10 AndAlso ctrl.Name.Substring(0, 10) = StringTable.GetString(-820917993) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If

            If ctrl.Name.Length > 15 AndAlso ctrl.Name.Substring(0, 15) = StringTable.GetString(-820918016) Then
                Try
                    If DataSetValues.GetIntOrDefault(CType(ctrl.Tag, DataSet), StringTable.GetString(-820918069), 0, 0, 0) > 0 Then
                        ctrl.ForeColor = Color.White
                    Else
                        ctrl.ForeColor = Color.Black
                    End If
                Catch : End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hides the four prefixes that ColorNamedControls colours, plus one more that is hidden but
    ''' never coloured.
    ''' </summary>
    Private Sub HideNamedControls()
        Dim ctrl As Control

        For Each ctrl In GetGameNavigator().Pages(StringTable.GetString(-820913152)).Controls
            If ctrl.Name.Length > 13 AndAlso ctrl.Name.Substring(0, 13) = StringTable.GetString(-820918021) Then
                ctrl.Visible = False
            End If

            If ctrl.Name.Length > 9 AndAlso ctrl.Name.Substring(0, 9) = StringTable.GetString(-820918041) Then
                ctrl.Visible = False
            End If

            If ctrl.Name.Length > 10 AndAlso ctrl.Name.Substring(0, 10) = StringTable.GetString(-820917993) Then
                ctrl.Visible = False
            End If

            If ctrl.Name.Length > 15 AndAlso ctrl.Name.Substring(0, 15) = StringTable.GetString(-820918016) Then
                ctrl.Visible = False
            End If

            If ctrl.Name.Length > 10 AndAlso ctrl.Name.Substring(0, 10) = StringTable.GetString(-820917970) Then
                ctrl.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The label is clickable only when CreateChoiceLabel gets two equal sides. Passing the active
    ''' side twice makes it clickable. Passing Red and Blue makes it a grey label with no handlers.
    ''' </summary>
    Private Sub AddChoiceLabel(ByVal type As GameState.OptionId, ByVal change As Boolean)
        If change Then
            CreateChoiceLabel(type, GameState.Rules.GetActiveSide(), GameState.Rules.GetActiveSide())
        Else
            CreateChoiceLabel(type, GameState.PlayerSide.Red, GameState.PlayerSide.Blue)
        End If
    End Sub

    ''' <summary>
    ''' Each call stacks a new label 24 pixels below the previous one, using _panelOffset as the
    ''' running position. For example, an offset of 100 places the next three labels at 124, 148 and
    ''' 172. The caller must reset _panelOffset before starting a new list.
    ''' </summary>
    Private Sub CreateChoiceLabel(ByVal type As GameState.OptionId, ByVal changeColor1 As GameState.PlayerSide, ByVal changeColor2 As GameState.PlayerSide)
        Dim tmp As Label = New Label

        ' Location is copied and then Top is overwritten, so only the left position comes from
        ' Label38.
        tmp.Location = GetLabel38().Location
        tmp.Top = _panelOffset + 24
        _panelOffset = tmp.Top
        tmp.Size = GetLabel38().Size
        tmp.Image = GetLabel38().Image
        tmp.Font = GetLabel38().Font
        tmp.TextAlign = ContentAlignment.MiddleCenter

        If changeColor1 = changeColor2 Then
            tmp.ForeColor = Color.FromArgb(157, 15, 0)
            ' The label is new here, so these removals find nothing attached and have no effect.
            RemoveHandler tmp.Click, AddressOf HandleActionClick
            RemoveHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            RemoveHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave

            AddHandler tmp.Click, AddressOf HandleActionClick
            AddHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            AddHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            AddHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            AddHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave
        Else
            tmp.ForeColor = Color.Gray
        End If

        ' An OptionId not listed here still produces a label on the page, but with no name, text
        ' or tag.
        Select Case type
            Case GameState.OptionId.MoveChange : tmp.Name = StringTable.GetString(-820917921) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionMoveChange) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.MoveMove : tmp.Name = StringTable.GetString(-820917897) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionMoveMove) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamChangeUnion : tmp.Name = StringTable.GetString(-820917860) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamChangeUnion) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamUnionWin : tmp.Name = StringTable.GetString(-820917869) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamUnionWin) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamChangeFederation : tmp.Name = StringTable.GetString(-820917835) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamChangeFederation) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.SimpleTeamWin : tmp.Name = StringTable.GetString(-820917796) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionSimpleTeamWin) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.LeaderChange : tmp.Name = StringTable.GetString(-820917821) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionLeaderChange) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.Commander : tmp.Name = StringTable.GetString(-820917786) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionCommander) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.LeaderWin : tmp.Name = StringTable.GetString(-820917747) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionLeaderWin) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.TeamChangeBase : tmp.Name = StringTable.GetString(-820917705) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionTeamChangeBase) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.TeamWinBase : tmp.Name = StringTable.GetString(-820917670) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionTeamWinBase) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.DiesChange : tmp.Name = StringTable.GetString(-820917636) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionDiesChange) : tmp.Tag = StringTable.GetString(-820917941)
            Case GameState.OptionId.DiesWin : tmp.Name = StringTable.GetString(-820917653) : tmp.Text = MessageText.GetMessage(MessageText.MessageCode.OptionDiesWin) : tmp.Tag = StringTable.GetString(-820917941)
        End Select

        ' The label goes onto the selected page, which may differ from the page the other methods
        ' scan by name.
        GetGameNavigator().SelectedPage.Controls.Add(tmp)
        ' _countryLabels keeps a reference to every choice label created.
        _countryLabels.Add(tmp)

        ' Clearing the local does not release the label, because the page and the list still hold
        ' it.
        tmp = Nothing
    End Sub

    ''' <summary>
    ''' Removing before adding means repeated calls on the same label leave at most one copy of each
    ''' handler attached. A second copy would make one click fire the action twice.
    ''' </summary>
    Private Sub StyleLabel(ByVal obj As Label, ByVal enable As Boolean)
        Dim tmp As Label = obj

        If enable Then
            tmp.ForeColor = Color.FromArgb(157, 15, 0)
            RemoveHandler tmp.Click, AddressOf HandleActionClick
            RemoveHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            RemoveHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave

            AddHandler tmp.Click, AddressOf HandleActionClick
            AddHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            AddHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            AddHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            AddHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave
        Else
            tmp.ForeColor = Color.Gray
            RemoveHandler tmp.Click, AddressOf HandleActionClick
            RemoveHandler tmp.MouseDown, AddressOf MoveChoice_MouseDown
            RemoveHandler tmp.MouseUp, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseEnter, AddressOf MoveChoice_MouseUp
            RemoveHandler tmp.MouseLeave, AddressOf MoveChoice_MouseLeave
        End If

        tmp = Nothing
    End Sub

    ''' <summary>
    ''' A value equal to the stored one always gives False, and the time query is then not run.
    ''' Otherwise only a result of 60 or more counts as exceeding. CInt turns Nothing into 0 and
    ''' throws on a value it cannot convert.
    ''' </summary>
    Private Function ExceedsTimeLimit(ByVal data As DataSet) As Boolean
        If DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0) = Database.ExecuteInt(StringTable.GetString(-820917570) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing) Then
            Return False
        End If
        If CInt(Database.ExecuteScalar(StringTable.GetString(-820917511) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) > 59 Then
            Return True
        End If

        Return False
    End Function

    Private Function HasOppositeBlockRows(ByVal data As DataSet) As Boolean
        ' Only the row count is used. Any returned row, whatever it holds, makes the result True.
        If Database.QueryDataSet(String.Format(StringTable.GetString(-820917498), DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), GetOppositeBlock(DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0))), Nothing).Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    Private Function NeedsAdjustment(ByVal data As DataSet) As Boolean
        ' AndAlso skips the database query whenever the field is nonzero. The method is therefore
        ' HasPositiveCount's zero case combined with DiffersFromCount.
        If DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917392), 0, 0, 0) = 0 AndAlso CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) <> DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0) Then
            Return True
        End If
        Return False
    End Function

    Private Function HasPositiveCount(ByVal data As DataSet) As Boolean
        ' A missing field reads as 0, and negative values also give False.
        If DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917392), 0, 0, 0) > 0 Then
            Return True
        End If
        Return False
    End Function

    Private Function HasAnyOppositeBlockRows(ByVal data As DataSet) As Boolean
        ' The first query is the same one HasOppositeBlockRows runs. OrElse runs the second query
        ' only when the first returns no rows.
        If Database.QueryDataSet(String.Format(StringTable.GetString(-820917498), DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), GetOppositeBlock(DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0))), Nothing).Tables(0).Rows.Count > 0 OrElse Database.QueryDataSet(String.Format(StringTable.GetString(-820917336), DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), GetOppositeBlock(DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0))), Nothing).Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    Private Function DiffersFromCount(ByVal data As DataSet) As Boolean
        ' A missing field compares as 0, so any nonzero query result returns True.
        If CInt(Database.ExecuteScalar(StringTable.GetString(-820917348) & DataSetValues.GetStringOrDefault(data, StringTable.GetString(-820917558), 0, 0, String.Empty), Nothing)) <> DataSetValues.GetIntOrDefault(data, StringTable.GetString(-820917622), 0, 0, 0) Then
            Return True
        End If
        Return False
    End Function
#End Region

End Class
