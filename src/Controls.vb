' Fills a ComboBox from a SQL Server CE data reader by wrapping each row's first two columns as
' code and description pairs, or clears the box and warns the user when no rows come back.
Option Explicit On 
Option Strict On

Module Controls
    Class ComboEntry
        Private myCode, myDesc As String

        Public Sub New(ByVal strCode As String, ByVal strDesc As String)
            myCode = strCode
            myDesc = strDesc
        End Sub

        ReadOnly Property elCode() As String
            Get
                Return myCode
            End Get
        End Property

        ReadOnly Property elDesc() As String
            Get
                Return myDesc
            End Get
        End Property
    End Class ' class ComboEntry

    Friend Function build_combo(ByRef drSourceData As System.Data.SqlServerCe.SqlCeDataReader, ByRef cmbComboBox As ComboBox) As Boolean
        'filll the drop down list
        Dim myList As New ArrayList
        Dim setOK As Boolean = True
        While drSourceData.Read()
            'just save the first two columns for now at least
            myList.Add(New ComboEntry(CType(drSourceData.Item(0), String), CType(drSourceData.Item(1), String)))
        End While

        If myList.Count = 0 Then
            'there is no data to set
            'beep and warn user
            MiscRoutines.myBeep()
            MessageBox.Show(MiscRoutines.resMgr.GetString("Nodata"))
            setOK = False
            ' The DataSource is detached before Items.Clear, since a bound ComboBox does not allow
            ' its Items to be changed.
            cmbComboBox.DataSource = Nothing
            cmbComboBox.Items.Clear()
        Else
            cmbComboBox.DataSource = myList
            ' These strings must match the ComboEntry property names, so renaming elDesc or elCode
            ' breaks the binding.
            cmbComboBox.DisplayMember = "elDesc"
            cmbComboBox.ValueMember = "elCode"
        End If


        ' False only when the reader returned no rows.
        Return setOK
    End Function
End Module
