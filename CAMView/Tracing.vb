' Extends a typed DataTable of traced positions with helpers that record, update and query rows
' carrying Key, X, Y, Color, State, Sequence, ContourNr and OpenProfile values. AddPosition fills
' the row FindBykey returns for the Key, or a new row that it then adds, while UpdateTracingRow
' rewrites the first row found at an X/Y pair. The Position and Positions getters build
' DataTable.Select filter strings from their arguments and return Nothing rather than an empty
' array, so callers must test for Nothing. Those getters also store their result in the shared
' field dbRows, which the next query overwrites. Errors go to ErrorReporting, and execution
' resumes at the next statement.
Partial Class Tracing
#Region "Tracing"
    Partial Class TracingDataTable
        ''' <summary>
        ''' Holds the row last filled by AddPosition, and stays set after the call returns.
        ''' </summary>
        Private adbRow As DataRow
        Private dbRows() As DataRow

        Public Sub UpdateTracingRow(ByVal X As Integer, ByVal Y As Integer, ByVal Color As Integer, ByVal State As Integer, ByVal Sequence As Integer)
            ' Only the first matching row is changed; if nothing sits at X/Y, the call does
            ' nothing and adds no row.
            Dim foundRows() As DataRow = Me.Select("X=" & X & " and Y=" & Y)
            If foundRows.Length > 0 Then
                With foundRows(0)
                    .BeginEdit()
                    .Item("X") = X
                    .Item("Y") = Y
                    .Item("Color") = Color
                    .Item("State") = State
                    .Item("Sequence") = Sequence
                    .EndEdit()
                    ' AcceptChanges marks the edited row Unchanged, so the edit will not show up
                    ' as a pending modification in the table's change tracking.
                    .AcceptChanges()
                End With
            End If
        End Sub

        Public Sub AddPosition(ByVal Key As Integer, ByVal X As Integer, ByVal y As Integer, ByVal Color As Integer, Optional ByVal State As Integer = -1, Optional ByVal Sequence As Integer = -1, Optional ByVal ContourNr As Integer = -1, Optional ByVal OpenProfile As Boolean = True)
            ' Eine Tastaturposition aufzeichnen
            ' ---------------------------------------------------------------- 
            On Error GoTo ErrorHandler
            Dim Added As Boolean = False
            adbRow = FindBykey(Key)
            ' Added records that the row is new, because only a new row may be passed to Rows.Add,
            ' and adding a row that is already in the table would fail.
            If adbRow Is Nothing Then adbRow = NewRow() : Added = True
            adbRow.Item("Key") = Key
            adbRow.Item("X") = X
            adbRow.Item("Y") = y
            adbRow.Item("Color") = Color
            adbRow.Item("State") = State
            adbRow.Item("Sequence") = Sequence
            adbRow.Item("ContourNr") = ContourNr
            adbRow.Item("OpenProfile") = OpenProfile
            If Added Then
                ' Example: if Key 7 is missing, a new row is filled and added; if Key 7 exists,
                ' its values are overwritten in place and nothing is added.
                Rows.Add(adbRow)
            End If
            Exit Sub
ErrorHandler:
            ErrorReporting()
            ' Resume Next continues after the failing statement, so one failed column assignment
            ' leaves that column unchanged while the remaining ones are still written.
            Resume Next
        End Sub

        Public ReadOnly Property Position(ByVal X As Integer, ByVal y As Integer) As System.Data.DataRow
            Get
                ' Eine  Position  anhand  X/y lesen und zurückgeben
                ' ----------------------------------------------------------------- 
                On Error GoTo ErrorHandler
                dbRows = Me.Select("X = " & X & " and Y=" & y)
                If dbRows.Length = 0 Then Return Nothing

                ' When several rows share the same X/Y, the first row in Select order is returned.
                Return dbRows.First
ErrorHandler:
                ErrorReporting()
                Resume Next
            End Get
        End Property

        Public ReadOnly Property Positions(ByVal Xmin As Integer, ByVal Xmax As Integer, ByVal Ymin As Integer, ByVal Ymax As Integer) As System.Data.DataRow()
            Get
                ' Eine Liste von Positionen anhand eines Xmin,Xmax / Ymin,Ymax.
                ' ----------------------------------------------------------------- 
                On Error GoTo ErrorHandler
                ' Both bounds are inclusive. For example, Xmin 0, Xmax 10, Ymin 0 and Ymax 5 give
                ' the filter "X >= 0 and X<=10 and y>=0 and y<=5".
                dbRows = Me.Select("X >= " & Xmin & " and X<=" & Xmax & " and y>=" & Ymin & " and y<=" & Ymax)
                If dbRows.Length = 0 Then Return Nothing
                Return dbRows
ErrorHandler:
                ErrorReporting()
                Resume Next
            End Get
        End Property

        Public ReadOnly Property Positions(ByVal Color As Integer) As System.Data.DataRow()
            Get
                ' Eine Liste von Positionen anhand einer Farbe lesen.
                ' ----------------------------------------------------------------- 
                On Error GoTo ErrorHandler
                ' Matches exactly the given colour, like the area overload.
                dbRows = Me.Select("Color = " & Color)
                If dbRows.Length = 0 Then Return Nothing
                Return dbRows
ErrorHandler:
                ErrorReporting()
                Resume Next
            End Get
        End Property

        Public ReadOnly Property Positions(ByVal Xmin As Integer, ByVal Xmax As Integer, ByVal Ymin As Integer, ByVal Ymax As Integer, ByVal Color As Integer) As System.Data.DataRow()
            Get
                ' Eine Liste von Positionen anhand eines Xmin,Xmax / Ymin,Ymax lesen.
                ' ----------------------------------------------------------------- 
                On Error GoTo ErrorHandler
                ' Adds an exact Color match to the same inclusive rectangle used by the area
                ' overload.
                dbRows = Me.Select("X >= " & Xmin & " and X<=" & Xmax & " and y>=" & Ymin & " and y<=" & Ymax & " and Color=" & Color)
                If dbRows.Length = 0 Then Return Nothing
                Return dbRows
ErrorHandler:
                ErrorReporting()
                Resume Next
            End Get
        End Property

        Public ReadOnly Property Positions(ByVal aSelect As String) As System.Data.DataRow()
            Get
                ' Eine Liste von Positionen anhand eines Filterausdrucks lesen.
                ' ----------------------------------------------------------------- 
                On Error GoTo ErrorHandler
                ' The caller's string is used unchanged as the filter expression, so an invalid
                ' expression raises an error and reaches the handler.
                dbRows = Me.Select(aSelect)
                If dbRows.Length = 0 Then Return Nothing
                Return dbRows
ErrorHandler:
                ErrorReporting()
                Resume Next
            End Get
        End Property

        Public ReadOnly Property Colors() As System.Data.DataRow()
            Get
                ' Eine Liste von Positionen anhand des Codes lesen.
                ' ----------------------------------------------------------------- 
                Dim dbRows() As DataRow
                On Error GoTo ErrorHandler
                ' ToTable with distinct set to True yields one row per Color value, drawn through
                ' DefaultView so its current filter applies. The rows belong to a new table, and
                ' an empty result is an empty array, not Nothing.
                dbRows = Me.DefaultView.ToTable(True, "Color").Select()
                Return dbRows
ErrorHandler:
                ErrorReporting()
                Resume Next
            End Get
        End Property

        Public ReadOnly Property NbPoints() As Integer
            Get
                ' Liste die Anzahl von Vertices in eigene Collection aus
                ' ----------------------------------------------------------------- 
                Dim Nb As Integer
                On Error GoTo ErrorHandler
                ' Rows.Count also includes rows marked Deleted that have not yet been accepted.
                Nb = Rows.Count
                Return Nb
ErrorHandler:
                ErrorReporting()
                Resume Next
            End Get
        End Property

        Private Sub TracingDataTable_ColumnChanging(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles Me.ColumnChanging
            If e.Column.ColumnName = keyColumn.ColumnName Then
            End If
        End Sub

    End Class
#End Region
End Class
