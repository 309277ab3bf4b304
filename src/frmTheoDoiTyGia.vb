' Dialog for one BLTheoDoiTyGia object, where two currency combo boxes and a date text box feed
' the current object. The caller sets Col, mObject, ColDonViTienTe and InputData before showing
' the form, then calls PrepareControls to fill the combos. Choosing a currency writes it to the
' object and enables OK. In input mode, OK adds the object to Col and binds a fresh one, so
' several entries can be made in turn; otherwise OK just closes the dialog.
Option Strict Off
Option Explicit On 
Friend Class frmTheoDoiTyGia
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#Region "Dim Properties"
    ''' <summary>
    ''' Collection that gets each object entered in input mode; its DBWork, DataIOMethod, TableName
    ''' and Title are copied onto every object.
    ''' </summary>
    Private mvarCol As BLColTheoDoiTyGia
    Private mvarObjCurrent As BLTheoDoiTyGia
    ''' <summary>
    ''' Chooses between repeated entry (True) and editing a single object (False); both Load and
    ''' cmdOk_Click read it.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarColDonViTienTe As BLData60.BLColIndex
    Private mvarIsSaveInput As Boolean
#End Region
#Region "Properties"
    Public Property ColDonViTienTe() As BLData60.BLColIndex
        Get
            ColDonViTienTe = mvarColDonViTienTe
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            mvarColDonViTienTe = Value
        End Set
    End Property
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BLTheoDoiTyGia
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLTheoDoiTyGia)
            mvarObjCurrent = Value
        End Set
    End Property
#End Region
#Region "EventProcess"
    ''' <summary>
    ''' Only checks that a non-empty date text parses with CDate, so empty text passes; the error
    ''' box takes its title from Col, so Col must be set even outside input mode.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim dtmNgayThang As Date
        Dim errString As String
        Try
            If Me.txtNgayThang.Text.Trim() <> "" Then
                dtmNgayThang = CDate(txtNgayThang.Text.Trim())
            End If
        Catch ex As Exception
            errString = "NgayThang sai"
            GoTo Err_CheckValid
        End Try
        CheckValid = True
Exit_CheckValid:
        Exit Function
Err_CheckValid:
        MessageBox.Show(errString, Me.Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        CheckValid = False
        GoTo Exit_CheckValid
    End Function
    Public Property Col() As BLColTheoDoiTyGia
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColTheoDoiTyGia)
            mvarCol = Value
        End Set
    End Property
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If (Not CheckValid()) Then Exit Sub
        ' Runs before the mode check, so both paths act on the object after TakeObject.
        Me.mvarObjCurrent.TakeObject()
        If Me.mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' The object is added to Col whether or not it was saved.
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            mvarCol.Add(mvarObjCurrent)
            ' A new object replaces the added one, so later edits on the form do not change the
            ' entry already in Col.
            mvarObjCurrent = New BLTheoDoiTyGia(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' Only a combo change turns OK back on, and nothing here turns Cancel back on, so
            ' after the first entry the dialog is left through cmdNone.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK without calling TakeObject; in input mode this ends the entry loop.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub frmTheoDoiTyGia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmdOk.NotifyDefault(True)
        ' OK stays disabled until a currency is chosen.
        Me.cmdOk.Enabled = False
        If Me.mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' Moves OK to Cancel's place before Cancel moves into the hidden cmdNone's place;
            ' doing it in the other order would put OK at cmdNone's spot.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Returns True with no checks.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            SetStatusControls = True
            Exit Function
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title,
                MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Both combos are filled from the same ColDonViTienTe. If an exception occurs, it is shown and
    ''' the function returns the Boolean default, False.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            Me.ColDonViTienTe.ShowToComboBox(Me.cboCurrency1)
            Me.ColDonViTienTe.ShowToComboBox(Me.cboCurrency2)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title,
                        MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
   cboCurrency1.SelectedIndexChanged, cboCurrency2.SelectedIndexChanged
        Try
            ' One handler for both combos; Select Case True picks the branch whose combo is the
            ' sender.
            Select Case True
                Case sender Is Me.cboCurrency1
                    ' If the selected item is not a BLIndex, CType throws, and the catch block
                    ' shows the message.
                    mvarObjCurrent.Currency1 = CType(Me.cboCurrency1.SelectedItem, BLData60.BLIndex)
                Case sender Is Me.cboCurrency2
                    mvarObjCurrent.Currency2 = CType(Me.cboCurrency2.SelectedItem, BLData60.BLIndex)
            End Select
            Me.cmdOk.Enabled = True
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title,
                        MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
#End Region


End Class
