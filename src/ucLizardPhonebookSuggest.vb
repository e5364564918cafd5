Imports TTT
''' <summary>
''' Shows phone number suggestions. Contacts come from a delegate given to SetContactFunction, and
''' doSuggest fills the list from it. Keyboard helpers move a tracked selection index and cycle
''' through a contact's numbers, while a click raises PhonenumberSet with the chosen number.
''' </summary>
Public Class ucPhoneBook
''' <summary>
''' Rows built by doSuggest have the columns name, company, shown number and count of numbers, so
''' the phone number is at index 2.
''' </summary>
Const SuggestColumnPhonenumber As Integer = 2
    ''' <summary>
    ''' Index into lvSuggest.Items of the current selection; each refill resets it to -1, meaning
    ''' none.
    ''' </summary>
    Dim m_selectedindex As Integer
    Dim m_GetContactsDelegate As dlgGetContacts = Nothing

    Public Delegate Function dlgGetContacts(ByVal filter As String) As DataTable

    Public Sub SetContactFunction(ByVal contactFunction As dlgGetContacts)
        m_GetContactsDelegate = contactFunction
    End Sub

    Public Event PhonenumberSet(ByVal sender As Object, ByVal e As PhonebookClickEventArgs)
    Public Event PhonenumberSuggestionSizeChanged(ByVal sender As Object, ByVal e As PhonebookViewListChangeEventArgs)

#Region "Initialization"

    Public Sub New()
        InitializeComponent()
        Me.initialize()
    End Sub

    ''' <summary>
    ''' The control starts at zero height.
    ''' </summary>
    Private Sub initialize()
        Me.lvSuggest.SmallImageList = Me.ilSuggestImages
        Me.Height = 0
        Me.lvSuggest.ForeColor = Color.DimGray
    End Sub
#End Region

#Region "Suggest methods"

    ''' <summary>
    ''' SetContactFunction must be called first, otherwise this throws. Sorting stays off while
    ''' items are added and is set to Ascending afterwards, so indexes refer to the sorted order.
    ''' </summary>
    Public Sub doSuggest(Optional ByVal filterstring As String = "")
        If m_GetContactsDelegate Is Nothing Then
            ' Informed user that there is no contact function associated with this lizard control
            Throw New Exception("Resource unavailable")
        End If
        Me.lvSuggest.BeginUpdate()
        Me.lvSuggest.Items.Clear()
        Me.lvSuggest.Sorting = SortOrder.None
        Dim data As DataTable = m_GetContactsDelegate(filterstring)

        If Not IsNothing(data) Then
            ' Below 100 rows, each row becomes one item. Its Numbers value must be a non-empty
            ' NumberInfo array, because entry 0 supplies the shown number and icon, and Tag keeps
            ' the whole array for suggest_tab. At 100 or more rows, a single two-column
            ' placeholder is shown instead, and a Nothing table leaves the list empty.
            If data.Rows.Count < 100 Then
                Dim dataitems(data.Rows.Count - 1) As ListViewItem
                For r = 0 To data.Rows.Count - 1
                    Dim dr As DataRow = data.Rows(r)
                    Dim temp As New ListViewItem(New String() {cDatabase.dStr(dr.Item("Name"), "", "", False), _
                                                             cDatabase.dStr(dr.Item("Company"), "", "", False), _
                                                             (CType(dr.Item("Numbers"), NumberInfo())(0)).Number, _
                                                             CType(dr.Item("Numbers"), NumberInfo()).Length})
                    temp.ImageIndex = (CType(dr.Item("Numbers"), NumberInfo())(0)).Type
                    temp.Tag = dr.Item("Numbers")
                    dataitems(r) = temp
                Next
                Me.lvSuggest.Items.AddRange(dataitems)
            Else
                ' more than 100 items, will not show them this way...
                Me.lvSuggest.Items.Add(New ListViewItem(New String() {"(" & My.Resources.TooMuchData & ")", "(" & data.Rows.Count & ")"}))
            End If
        End If
        Me.lvSuggest.Sorting = SortOrder.Ascending
        m_selectedindex = -1
        Me.lvSuggest.EndUpdate()
        ' Raised after EndUpdate, so handlers see the final list.
        RaiseEvent PhonenumberSuggestionSizeChanged(Me, New PhonebookViewListChangeEventArgs(Me.lvSuggest))
    End Sub


    ''' <summary>
    ''' From -1 the index becomes 0 and stays there, so the first Up selects the first item, and at
    ''' 0 it cannot move further. An item that scrolls out of view is made the top row.
    ''' </summary>
    Public Sub suggest_up()
        ' up
        If Me.lvSuggest.Items.Count = 0 Then Exit Sub
        If m_selectedindex = -1 Then m_selectedindex = 0
        If m_selectedindex > 0 Then
            m_selectedindex -= 1
        End If
        Me.lvSuggest.Items.Item(m_selectedindex).Selected = True
        Dim topofview As Integer = getCurrentTopOfViewIndex()
        If Not isItemInView(m_selectedindex, topofview) Then
            ' ensure visibility
            Me.lvSuggest.TopItem = Me.lvSuggest.Items.Item(m_selectedindex)
        End If

    End Sub

    ''' <summary>
    ''' From -1 the first Down selects item 0, and the index stops at the last item. Leaving the
    ''' view scrolls by one row: with the top at 0 and SuggestItemCount at 5, moving to index 5 sets
    ''' the top to item 1.
    ''' </summary>
    Public Sub suggest_down()
        ' down
        If Me.lvSuggest.Items.Count = 0 Then Exit Sub
        If m_selectedindex < (Me.lvSuggest.Items.Count - 1) Then m_selectedindex += 1
        Me.lvSuggest.Items.Item(m_selectedindex).Selected = True
        Dim topofview As Integer = getCurrentTopOfViewIndex()
        If Not isItemInView(m_selectedindex, topofview) Then
            ' ensure visibility
            Me.lvSuggest.TopItem = Me.lvSuggest.Items.Item(topofview + 1)
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next or previous number with wraparound. With three numbers, forward from index
    ''' 2 goes to 0, and back from 0 goes to 2. Nothing changes if the shown number is not in the
    ''' list, and any exception, such as having no selected item, is swallowed.
    ''' </summary>
    Public Sub suggest_tab(Optional ByVal back As Boolean = False)
        Try

            ' tab
            'little trick := if number matches with number in selected listboxitem, take the next (or previous) in that row and shows that one in the line
            Dim itm As ListViewItem = getSelectedItem()
            Dim list() As NumberInfo = CType(itm.Tag, Global.ADAT.NumberInfo())
            Dim match As Boolean = False
            Dim counter As Integer
            For counter = 0 To list.Length - 1
                If list(counter).Number = itm.SubItems.Item(SuggestColumnPhonenumber).Text Then
                    match = True
                    Exit For
                End If
            Next
            If match Then
                If back Then
                    counter -= 1
                Else
                    counter += 1
                End If
                If counter < 0 Then
                    counter = list.Length - 1
                End If
                If counter = list.Length Then
                    counter = 0
                End If
                Dim pne As NumberInfo = list(counter)
                itm.SubItems.Item(SuggestColumnPhonenumber).Text = pne.Number
                itm.ImageIndex = pne.Type
            End If
        Catch ex As Exception

        End Try
    End Sub


    Public Function getCurrentTopOfViewIndex() As Integer
        Return Me.lvSuggest.Items.IndexOf(Me.lvSuggest.TopItem)
    End Function

    ''' <summary>
    ''' The view is SuggestItemCount rows starting at topOfView, with the end excluded.
    ''' </summary>
    Public Function isItemInView(ByVal itemIndex As Integer, ByVal topOfView As Integer) As Boolean
        If (itemIndex >= topOfView) And (itemIndex < (topOfView + My.Settings.SuggestItemCount)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getSelectedItem() As ListViewItem
        ' Returns Nothing when the control is hidden, nothing is selected or the list is empty.
        If Me.Visible And m_selectedindex >= 0 Then
            If m_selectedindex >= 0 Then
                If Me.lvSuggest.Items.Count > 0 Then
                    Return Me.lvSuggest.Items.Item(m_selectedindex)
                End If
            End If
        End If
        Return Nothing
    End Function

    Public Function getSelectedValue() As String
        Dim itm As ListViewItem = getSelectedItem()
        If Not IsNothing(itm) Then
            If itm.SubItems.Count > 2 Then
                ' Index 2 is the same column as SuggestColumnPhonenumber; the placeholder row has
                ' only two columns and so yields Nothing.
                Return itm.SubItems.Item(2).Text
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Sub lvSuggest_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvSuggest.MouseClick

        ' Populate phonenumber field with selected phonenumber
        ' IMPORTANT!! Because the selection does not change when clicking on the list, do always this and send an internal select changed event so we can bind an image to the number
        Dim clickeditem As ListViewItem = Me.lvSuggest.HitTest(e.Location).Item
        If clickeditem Is Nothing Then
            Exit Sub
        End If
        clickeditem.Selected = True
        m_selectedindex = Me.lvSuggest.Items.IndexOf(clickeditem)

        ' The placeholder row lacks the phone column, so clicking it raises no event. The mouse
        ' arguments travel along as InnerEvent.
        If clickeditem.SubItems.Count > SuggestColumnPhonenumber Then
            RaiseEvent PhonenumberSet(Me, New PhonebookClickEventArgs(clickeditem.SubItems.Item(SuggestColumnPhonenumber).Text, clickeditem, e))
        End If
    End Sub

#End Region

End Class

''' <summary>
''' Carries the clicked number and item, plus an optional inner event.
''' </summary>
Public Class PhonebookClickEventArgs
    Inherits EventArgs

    Public Sub New(ByVal SelectedValue As String, ByVal SelectedListViewItem As ListViewItem)
        Me.SelectedValue = SelectedValue
        Me.SelectedItem = SelectedListViewItem
    End Sub

    Public Sub New(ByVal SelectedValue As String, ByVal SelectedListViewItem As ListViewItem, ByVal innerEvent As EventArgs)
        Me.SelectedValue = SelectedValue
        Me.SelectedItem = SelectedListViewItem
        Me.InnerEvent = innerEvent
    End Sub

    Public Property SelectedValue As String
    Public Property SelectedItem As ListViewItem
    Public Property InnerEvent As EventArgs
End Class

''' <summary>
''' Carries the refreshed list so handlers can react to its new item count.
''' </summary>
Public Class PhonebookViewListChangeEventArgs
    Inherits EventArgs

    Public Sub New(ByVal NewList As ListView)
        Me.CurrentList = NewList
    End Sub

    Public Sub New(ByVal NewList As ListView, ByVal InnerEvent As EventArgs)
        Me.CurrentList = NewList
        Me.InnerEvent = InnerEvent
    End Sub

    Public Property CurrentList As ListView
    Public Property InnerEvent As EventArgs
End Class
