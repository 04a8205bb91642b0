<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlValidatePlate = New System.Windows.Forms.Panel()
        Me.lblTest = New System.Windows.Forms.Label()
        Me.lblPermits = New System.Windows.Forms.Label()
        Me.lblVehicleInfo = New System.Windows.Forms.Label()
        Me.txtValPlateNbr = New System.Windows.Forms.TextBox()
        Me.btnCheckPlate = New System.Windows.Forms.Button()
        Me.ddValPlateState = New System.Windows.Forms.ComboBox()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblPlate = New System.Windows.Forms.Label()
        Me.pnlReview = New System.Windows.Forms.Panel()
        Me.btnStartOver = New System.Windows.Forms.Button()
        Me.btnPrev7 = New System.Windows.Forms.Button()
        Me.btnSaveAndPrint = New System.Windows.Forms.Button()
        Me.lstBoxReview = New System.Windows.Forms.ListBox()
        Me.lblReviewHeader = New System.Windows.Forms.Label()
        Me.pnlLocationInfo5 = New System.Windows.Forms.Panel()
        Me.txtMeterNbr = New System.Windows.Forms.TextBox()
        Me.btnPrev5 = New System.Windows.Forms.Button()
        Me.btnNext5 = New System.Windows.Forms.Button()
        Me.lnkLabelCommentsLookup = New System.Windows.Forms.LinkLabel()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtLocationComments = New System.Windows.Forms.TextBox()
        Me.lblMeterNbr = New System.Windows.Forms.Label()
        Me.ddLocation = New System.Windows.Forms.ComboBox()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.lblLocationHeader = New System.Windows.Forms.Label()
        Me.pnlViolation = New System.Windows.Forms.Panel()
        Me.txtViolationFeeDesc = New System.Windows.Forms.TextBox()
        Me.btnPrev4 = New System.Windows.Forms.Button()
        Me.btnNext4 = New System.Windows.Forms.Button()
        Me.ddViolation = New System.Windows.Forms.ComboBox()
        Me.lblFee = New System.Windows.Forms.Label()
        Me.txtViolationFee = New System.Windows.Forms.TextBox()
        Me.lblViolation = New System.Windows.Forms.Label()
        Me.lblViolationHeader = New System.Windows.Forms.Label()
        Me.pnlVehicleInfo3 = New System.Windows.Forms.Panel()
        Me.btnPrev3 = New System.Windows.Forms.Button()
        Me.btnNext3 = New System.Windows.Forms.Button()
        Me.ddStyle = New System.Windows.Forms.ComboBox()
        Me.lblStyle = New System.Windows.Forms.Label()
        Me.ddColor = New System.Windows.Forms.ComboBox()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.ddModel = New System.Windows.Forms.ComboBox()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.ddMake = New System.Windows.Forms.ComboBox()
        Me.lblMake = New System.Windows.Forms.Label()
        Me.lblVehicleInfoHdr = New System.Windows.Forms.Label()
        Me.pnlPlateInfoEntry = New System.Windows.Forms.Panel()
        Me.lblPlateInfoHeader = New System.Windows.Forms.Label()
        Me.txtPlateNbr = New System.Windows.Forms.TextBox()
        Me.ddPlateState = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPrev2 = New System.Windows.Forms.Button()
        Me.btnNext2 = New System.Windows.Forms.Button()
        Me.ddYear = New System.Windows.Forms.ComboBox()
        Me.ddMonth = New System.Windows.Forms.ComboBox()
        Me.lblExp = New System.Windows.Forms.Label()
        Me.ddPlateType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.mnuForms = New System.Windows.Forms.MainMenu()
        Me.mnuItmOptions = New System.Windows.Forms.MenuItem()
        Me.mnItmMainMenu = New System.Windows.Forms.MenuItem()
        Me.mnuItmCitationList = New System.Windows.Forms.MenuItem()
        Me.mnuItmSync = New System.Windows.Forms.MenuItem()
        Me.mnuItmOptionScreen = New System.Windows.Forms.MenuItem()
        Me.mnuItmGoToMain = New System.Windows.Forms.MenuItem()
        Me.mnuItmLogOut = New System.Windows.Forms.MenuItem()
        Me.pnlValidatePlate.SuspendLayout()
        Me.pnlReview.SuspendLayout()
        Me.pnlLocationInfo5.SuspendLayout()
        Me.pnlViolation.SuspendLayout()
        Me.pnlVehicleInfo3.SuspendLayout()
        Me.pnlPlateInfoEntry.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlValidatePlate
        '
        Me.pnlValidatePlate.Controls.Add(Me.lblTest)
        Me.pnlValidatePlate.Controls.Add(Me.lblPermits)
        Me.pnlValidatePlate.Controls.Add(Me.lblVehicleInfo)
        Me.pnlValidatePlate.Controls.Add(Me.txtValPlateNbr)
        Me.pnlValidatePlate.Controls.Add(Me.btnCheckPlate)
        Me.pnlValidatePlate.Controls.Add(Me.ddValPlateState)
        Me.pnlValidatePlate.Controls.Add(Me.lblState)
        Me.pnlValidatePlate.Controls.Add(Me.lblPlate)
        Me.pnlValidatePlate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlValidatePlate.Location = New System.Drawing.Point(0, 0)
        Me.pnlValidatePlate.Name = "pnlValidatePlate"
        Me.pnlValidatePlate.Size = New System.Drawing.Size(240, 268)
        '
        'lblTest
        '
        Me.lblTest.BackColor = System.Drawing.Color.Red
        Me.lblTest.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTest.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTest.Location = New System.Drawing.Point(0, 17)
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(240, 23)
        Me.lblTest.Text = "FOR TRAINING ONLY!!!"
        Me.lblTest.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTest.Visible = False
        '
        'lblPermits
        '
        Me.lblPermits.Location = New System.Drawing.Point(58, 123)
        Me.lblPermits.Name = "lblPermits"
        Me.lblPermits.Size = New System.Drawing.Size(172, 40)
        '
        'lblVehicleInfo
        '
        Me.lblVehicleInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblVehicleInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVehicleInfo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblVehicleInfo.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblVehicleInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblVehicleInfo.Name = "lblVehicleInfo"
        Me.lblVehicleInfo.Size = New System.Drawing.Size(240, 20)
        Me.lblVehicleInfo.Text = "Validate Plate/Permit"
        Me.lblVehicleInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtValPlateNbr
        '
        Me.txtValPlateNbr.Location = New System.Drawing.Point(94, 43)
        Me.txtValPlateNbr.Name = "txtValPlateNbr"
        Me.txtValPlateNbr.Size = New System.Drawing.Size(137, 21)
        Me.txtValPlateNbr.TabIndex = 28
        '
        'btnCheckPlate
        '
        Me.btnCheckPlate.Location = New System.Drawing.Point(94, 98)
        Me.btnCheckPlate.Name = "btnCheckPlate"
        Me.btnCheckPlate.Size = New System.Drawing.Size(137, 19)
        Me.btnCheckPlate.TabIndex = 30
        Me.btnCheckPlate.Text = "Validate Plate"
        '
        'ddValPlateState
        '
        Me.ddValPlateState.DisplayMember = "DESCRIPTION"
        Me.ddValPlateState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddValPlateState.Location = New System.Drawing.Point(94, 70)
        Me.ddValPlateState.Name = "ddValPlateState"
        Me.ddValPlateState.Size = New System.Drawing.Size(137, 22)
        Me.ddValPlateState.TabIndex = 29
        Me.ddValPlateState.ValueMember = "ID"
        '
        'lblState
        '
        Me.lblState.Location = New System.Drawing.Point(42, 72)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(46, 20)
        Me.lblState.Text = "State: "
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPlate
        '
        Me.lblPlate.Location = New System.Drawing.Point(7, 43)
        Me.lblPlate.Name = "lblPlate"
        Me.lblPlate.Size = New System.Drawing.Size(81, 20)
        Me.lblPlate.Text = "Plate/Permit: "
        Me.lblPlate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlReview
        '
        Me.pnlReview.Controls.Add(Me.btnStartOver)
        Me.pnlReview.Controls.Add(Me.btnPrev7)
        Me.pnlReview.Controls.Add(Me.btnSaveAndPrint)
        Me.pnlReview.Controls.Add(Me.lstBoxReview)
        Me.pnlReview.Controls.Add(Me.lblReviewHeader)
        Me.pnlReview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReview.Location = New System.Drawing.Point(0, 0)
        Me.pnlReview.Name = "pnlReview"
        Me.pnlReview.Size = New System.Drawing.Size(240, 268)
        '
        'btnStartOver
        '
        Me.btnStartOver.Location = New System.Drawing.Point(3, 238)
        Me.btnStartOver.Name = "btnStartOver"
        Me.btnStartOver.Size = New System.Drawing.Size(77, 20)
        Me.btnStartOver.TabIndex = 5
        Me.btnStartOver.Text = "Start Over"
        '
        'btnPrev7
        '
        Me.btnPrev7.Location = New System.Drawing.Point(82, 238)
        Me.btnPrev7.Name = "btnPrev7"
        Me.btnPrev7.Size = New System.Drawing.Size(77, 20)
        Me.btnPrev7.TabIndex = 4
        Me.btnPrev7.Text = "<< Prev"
        '
        'btnSaveAndPrint
        '
        Me.btnSaveAndPrint.Location = New System.Drawing.Point(160, 238)
        Me.btnSaveAndPrint.Name = "btnSaveAndPrint"
        Me.btnSaveAndPrint.Size = New System.Drawing.Size(77, 20)
        Me.btnSaveAndPrint.TabIndex = 3
        Me.btnSaveAndPrint.Text = "Save/Print"
        '
        'lstBoxReview
        '
        Me.lstBoxReview.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstBoxReview.Location = New System.Drawing.Point(0, 20)
        Me.lstBoxReview.Name = "lstBoxReview"
        Me.lstBoxReview.Size = New System.Drawing.Size(240, 212)
        Me.lstBoxReview.TabIndex = 2
        '
        'lblReviewHeader
        '
        Me.lblReviewHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblReviewHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblReviewHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblReviewHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblReviewHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblReviewHeader.Name = "lblReviewHeader"
        Me.lblReviewHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblReviewHeader.Text = "Review Citation"
        Me.lblReviewHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlLocationInfo5
        '
        Me.pnlLocationInfo5.Controls.Add(Me.txtMeterNbr)
        Me.pnlLocationInfo5.Controls.Add(Me.btnPrev5)
        Me.pnlLocationInfo5.Controls.Add(Me.btnNext5)
        Me.pnlLocationInfo5.Controls.Add(Me.lnkLabelCommentsLookup)
        Me.pnlLocationInfo5.Controls.Add(Me.lblComments)
        Me.pnlLocationInfo5.Controls.Add(Me.txtLocationComments)
        Me.pnlLocationInfo5.Controls.Add(Me.lblMeterNbr)
        Me.pnlLocationInfo5.Controls.Add(Me.ddLocation)
        Me.pnlLocationInfo5.Controls.Add(Me.lblLocation)
        Me.pnlLocationInfo5.Controls.Add(Me.lblLocationHeader)
        Me.pnlLocationInfo5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLocationInfo5.Location = New System.Drawing.Point(0, 0)
        Me.pnlLocationInfo5.Name = "pnlLocationInfo5"
        Me.pnlLocationInfo5.Size = New System.Drawing.Size(240, 268)
        '
        'txtMeterNbr
        '
        Me.txtMeterNbr.Location = New System.Drawing.Point(69, 50)
        Me.txtMeterNbr.Name = "txtMeterNbr"
        Me.txtMeterNbr.Size = New System.Drawing.Size(159, 21)
        Me.txtMeterNbr.TabIndex = 26
        '
        'btnPrev5
        '
        Me.btnPrev5.Location = New System.Drawing.Point(69, 156)
        Me.btnPrev5.Name = "btnPrev5"
        Me.btnPrev5.Size = New System.Drawing.Size(70, 20)
        Me.btnPrev5.TabIndex = 56
        Me.btnPrev5.Text = "<< Prev"
        '
        'btnNext5
        '
        Me.btnNext5.Location = New System.Drawing.Point(160, 156)
        Me.btnNext5.Name = "btnNext5"
        Me.btnNext5.Size = New System.Drawing.Size(70, 20)
        Me.btnNext5.TabIndex = 55
        Me.btnNext5.Text = "Next >>"
        '
        'lnkLabelCommentsLookup
        '
        Me.lnkLabelCommentsLookup.Location = New System.Drawing.Point(5, 100)
        Me.lnkLabelCommentsLookup.Name = "lnkLabelCommentsLookup"
        Me.lnkLabelCommentsLookup.Size = New System.Drawing.Size(63, 23)
        Me.lnkLabelCommentsLookup.TabIndex = 28
        Me.lnkLabelCommentsLookup.Text = "Show List"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(0, 74)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(68, 20)
        Me.lblComments.Text = "Comments: "
        '
        'txtLocationComments
        '
        Me.txtLocationComments.Location = New System.Drawing.Point(69, 77)
        Me.txtLocationComments.Multiline = True
        Me.txtLocationComments.Name = "txtLocationComments"
        Me.txtLocationComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLocationComments.Size = New System.Drawing.Size(159, 75)
        Me.txtLocationComments.TabIndex = 27
        '
        'lblMeterNbr
        '
        Me.lblMeterNbr.Location = New System.Drawing.Point(0, 48)
        Me.lblMeterNbr.Name = "lblMeterNbr"
        Me.lblMeterNbr.Size = New System.Drawing.Size(72, 20)
        Me.lblMeterNbr.Text = "Meter/Spot: "
        '
        'ddLocation
        '
        Me.ddLocation.Location = New System.Drawing.Point(69, 23)
        Me.ddLocation.Name = "ddLocation"
        Me.ddLocation.Size = New System.Drawing.Size(159, 22)
        Me.ddLocation.TabIndex = 25
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(0, 23)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(63, 20)
        Me.lblLocation.Text = "Location: "
        '
        'lblLocationHeader
        '
        Me.lblLocationHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblLocationHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLocationHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLocationHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblLocationHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblLocationHeader.Name = "lblLocationHeader"
        Me.lblLocationHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblLocationHeader.Text = "Location Info Entry"
        Me.lblLocationHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlViolation
        '
        Me.pnlViolation.Controls.Add(Me.txtViolationFeeDesc)
        Me.pnlViolation.Controls.Add(Me.btnPrev4)
        Me.pnlViolation.Controls.Add(Me.btnNext4)
        Me.pnlViolation.Controls.Add(Me.ddViolation)
        Me.pnlViolation.Controls.Add(Me.lblFee)
        Me.pnlViolation.Controls.Add(Me.txtViolationFee)
        Me.pnlViolation.Controls.Add(Me.lblViolation)
        Me.pnlViolation.Controls.Add(Me.lblViolationHeader)
        Me.pnlViolation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlViolation.Location = New System.Drawing.Point(0, 0)
        Me.pnlViolation.Name = "pnlViolation"
        Me.pnlViolation.Size = New System.Drawing.Size(240, 268)
        '
        'txtViolationFeeDesc
        '
        Me.txtViolationFeeDesc.Location = New System.Drawing.Point(56, 78)
        Me.txtViolationFeeDesc.Name = "txtViolationFeeDesc"
        Me.txtViolationFeeDesc.Size = New System.Drawing.Size(172, 21)
        Me.txtViolationFeeDesc.TabIndex = 60
        '
        'btnPrev4
        '
        Me.btnPrev4.Location = New System.Drawing.Point(56, 105)
        Me.btnPrev4.Name = "btnPrev4"
        Me.btnPrev4.Size = New System.Drawing.Size(70, 20)
        Me.btnPrev4.TabIndex = 56
        Me.btnPrev4.Text = "<< Prev"
        '
        'btnNext4
        '
        Me.btnNext4.Location = New System.Drawing.Point(158, 105)
        Me.btnNext4.Name = "btnNext4"
        Me.btnNext4.Size = New System.Drawing.Size(70, 20)
        Me.btnNext4.TabIndex = 55
        Me.btnNext4.Text = "Next >>"
        '
        'ddViolation
        '
        Me.ddViolation.Items.Add("HAN - Handicapped Violation")
        Me.ddViolation.Items.Add("EXP - Expired Parking Meter")
        Me.ddViolation.Items.Add("FIR - Fire Land")
        Me.ddViolation.Items.Add("NON - Non designated Area")
        Me.ddViolation.Items.Add("PER - Permit Parking Only")
        Me.ddViolation.Location = New System.Drawing.Point(56, 23)
        Me.ddViolation.Name = "ddViolation"
        Me.ddViolation.Size = New System.Drawing.Size(172, 22)
        Me.ddViolation.TabIndex = 9
        '
        'lblFee
        '
        Me.lblFee.Location = New System.Drawing.Point(3, 52)
        Me.lblFee.Name = "lblFee"
        Me.lblFee.Size = New System.Drawing.Size(46, 20)
        Me.lblFee.Text = "Fee: "
        '
        'txtViolationFee
        '
        Me.txtViolationFee.Location = New System.Drawing.Point(56, 51)
        Me.txtViolationFee.Name = "txtViolationFee"
        Me.txtViolationFee.Size = New System.Drawing.Size(172, 21)
        Me.txtViolationFee.TabIndex = 8
        '
        'lblViolation
        '
        Me.lblViolation.Location = New System.Drawing.Point(0, 25)
        Me.lblViolation.Name = "lblViolation"
        Me.lblViolation.Size = New System.Drawing.Size(56, 20)
        Me.lblViolation.Text = "Violation: "
        '
        'lblViolationHeader
        '
        Me.lblViolationHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblViolationHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblViolationHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblViolationHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblViolationHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblViolationHeader.Name = "lblViolationHeader"
        Me.lblViolationHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblViolationHeader.Text = "Violation Info Entry"
        Me.lblViolationHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlVehicleInfo3
        '
        Me.pnlVehicleInfo3.Controls.Add(Me.btnPrev3)
        Me.pnlVehicleInfo3.Controls.Add(Me.btnNext3)
        Me.pnlVehicleInfo3.Controls.Add(Me.ddStyle)
        Me.pnlVehicleInfo3.Controls.Add(Me.lblStyle)
        Me.pnlVehicleInfo3.Controls.Add(Me.ddColor)
        Me.pnlVehicleInfo3.Controls.Add(Me.lblColor)
        Me.pnlVehicleInfo3.Controls.Add(Me.ddModel)
        Me.pnlVehicleInfo3.Controls.Add(Me.lblModel)
        Me.pnlVehicleInfo3.Controls.Add(Me.ddMake)
        Me.pnlVehicleInfo3.Controls.Add(Me.lblMake)
        Me.pnlVehicleInfo3.Controls.Add(Me.lblVehicleInfoHdr)
        Me.pnlVehicleInfo3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVehicleInfo3.Location = New System.Drawing.Point(0, 0)
        Me.pnlVehicleInfo3.Name = "pnlVehicleInfo3"
        Me.pnlVehicleInfo3.Size = New System.Drawing.Size(240, 268)
        '
        'btnPrev3
        '
        Me.btnPrev3.Location = New System.Drawing.Point(56, 124)
        Me.btnPrev3.Name = "btnPrev3"
        Me.btnPrev3.Size = New System.Drawing.Size(70, 20)
        Me.btnPrev3.TabIndex = 54
        Me.btnPrev3.Text = "<< Prev"
        '
        'btnNext3
        '
        Me.btnNext3.Location = New System.Drawing.Point(158, 124)
        Me.btnNext3.Name = "btnNext3"
        Me.btnNext3.Size = New System.Drawing.Size(70, 20)
        Me.btnNext3.TabIndex = 53
        Me.btnNext3.Text = "Next >>"
        '
        'ddStyle
        '
        Me.ddStyle.Location = New System.Drawing.Point(56, 99)
        Me.ddStyle.Name = "ddStyle"
        Me.ddStyle.Size = New System.Drawing.Size(172, 22)
        Me.ddStyle.TabIndex = 52
        '
        'lblStyle
        '
        Me.lblStyle.Location = New System.Drawing.Point(7, 100)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(45, 20)
        Me.lblStyle.Text = "Style: "
        '
        'ddColor
        '
        Me.ddColor.Location = New System.Drawing.Point(56, 74)
        Me.ddColor.Name = "ddColor"
        Me.ddColor.Size = New System.Drawing.Size(172, 22)
        Me.ddColor.TabIndex = 51
        '
        'lblColor
        '
        Me.lblColor.Location = New System.Drawing.Point(7, 75)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(52, 20)
        Me.lblColor.Text = "Color: "
        '
        'ddModel
        '
        Me.ddModel.Location = New System.Drawing.Point(56, 49)
        Me.ddModel.Name = "ddModel"
        Me.ddModel.Size = New System.Drawing.Size(172, 22)
        Me.ddModel.TabIndex = 50
        '
        'lblModel
        '
        Me.lblModel.Location = New System.Drawing.Point(7, 52)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(45, 20)
        Me.lblModel.Text = "Model: "
        '
        'ddMake
        '
        Me.ddMake.Location = New System.Drawing.Point(56, 24)
        Me.ddMake.Name = "ddMake"
        Me.ddMake.Size = New System.Drawing.Size(172, 22)
        Me.ddMake.TabIndex = 49
        '
        'lblMake
        '
        Me.lblMake.Location = New System.Drawing.Point(7, 27)
        Me.lblMake.Name = "lblMake"
        Me.lblMake.Size = New System.Drawing.Size(45, 20)
        Me.lblMake.Text = "Make: "
        '
        'lblVehicleInfoHdr
        '
        Me.lblVehicleInfoHdr.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblVehicleInfoHdr.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVehicleInfoHdr.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblVehicleInfoHdr.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblVehicleInfoHdr.Location = New System.Drawing.Point(0, 0)
        Me.lblVehicleInfoHdr.Name = "lblVehicleInfoHdr"
        Me.lblVehicleInfoHdr.Size = New System.Drawing.Size(240, 20)
        Me.lblVehicleInfoHdr.Text = "Vehicle Info Entry"
        Me.lblVehicleInfoHdr.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlPlateInfoEntry
        '
        Me.pnlPlateInfoEntry.Controls.Add(Me.lblPlateInfoHeader)
        Me.pnlPlateInfoEntry.Controls.Add(Me.txtPlateNbr)
        Me.pnlPlateInfoEntry.Controls.Add(Me.ddPlateState)
        Me.pnlPlateInfoEntry.Controls.Add(Me.Label1)
        Me.pnlPlateInfoEntry.Controls.Add(Me.Label2)
        Me.pnlPlateInfoEntry.Controls.Add(Me.btnPrev2)
        Me.pnlPlateInfoEntry.Controls.Add(Me.btnNext2)
        Me.pnlPlateInfoEntry.Controls.Add(Me.ddYear)
        Me.pnlPlateInfoEntry.Controls.Add(Me.ddMonth)
        Me.pnlPlateInfoEntry.Controls.Add(Me.lblExp)
        Me.pnlPlateInfoEntry.Controls.Add(Me.ddPlateType)
        Me.pnlPlateInfoEntry.Controls.Add(Me.Label3)
        Me.pnlPlateInfoEntry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPlateInfoEntry.Location = New System.Drawing.Point(0, 0)
        Me.pnlPlateInfoEntry.Name = "pnlPlateInfoEntry"
        Me.pnlPlateInfoEntry.Size = New System.Drawing.Size(240, 268)
        '
        'lblPlateInfoHeader
        '
        Me.lblPlateInfoHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblPlateInfoHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPlateInfoHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblPlateInfoHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblPlateInfoHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblPlateInfoHeader.Name = "lblPlateInfoHeader"
        Me.lblPlateInfoHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblPlateInfoHeader.Text = "Plate Info Entry"
        Me.lblPlateInfoHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtPlateNbr
        '
        Me.txtPlateNbr.Location = New System.Drawing.Point(56, 24)
        Me.txtPlateNbr.Name = "txtPlateNbr"
        Me.txtPlateNbr.Size = New System.Drawing.Size(172, 21)
        Me.txtPlateNbr.TabIndex = 64
        '
        'ddPlateState
        '
        Me.ddPlateState.Items.Add("AG-Aguascalientes      ")
        Me.ddPlateState.Items.Add("AL-Alabama             ")
        Me.ddPlateState.Items.Add("AK-Alaska              ")
        Me.ddPlateState.Items.Add("AB-Alberta             ")
        Me.ddPlateState.Items.Add("AS-American Samoa      ")
        Me.ddPlateState.Items.Add("AZ-Arizona             ")
        Me.ddPlateState.Items.Add("AR-Arkansas            ")
        Me.ddPlateState.Items.Add("BC-Baja California     ")
        Me.ddPlateState.Items.Add("BS-Baja California Sur ")
        Me.ddPlateState.Items.Add("BC-British Columbia    ")
        Me.ddPlateState.Items.Add("CA-California          ")
        Me.ddPlateState.Items.Add("CM-Campeche            ")
        Me.ddPlateState.Items.Add("CN-Canada              ")
        Me.ddPlateState.Items.Add("CZ-Canal Zone          ")
        Me.ddPlateState.Items.Add("CS-Chiapas             ")
        Me.ddPlateState.Items.Add("CH-Chihuahua           ")
        Me.ddPlateState.Items.Add("CO-Coahuila            ")
        Me.ddPlateState.Items.Add("CL-Colima              ")
        Me.ddPlateState.Items.Add("CO-Colorado            ")
        Me.ddPlateState.Items.Add("CT-Connecticut         ")
        Me.ddPlateState.Items.Add("DE-Delaware            ")
        Me.ddPlateState.Items.Add("DC-District of Columbia")
        Me.ddPlateState.Items.Add("DF-Distrito Federal    ")
        Me.ddPlateState.Items.Add("DG-Durango             ")
        Me.ddPlateState.Items.Add("FL-Florida             ")
        Me.ddPlateState.Items.Add("GA-Georgia             ")
        Me.ddPlateState.Items.Add("GU-Guam                ")
        Me.ddPlateState.Items.Add("GT-Guanajuato          ")
        Me.ddPlateState.Items.Add("GR-Guerrero            ")
        Me.ddPlateState.Items.Add("HI-Hawaii              ")
        Me.ddPlateState.Items.Add("HG-Hidalgo             ")
        Me.ddPlateState.Items.Add("ID-Idaho               ")
        Me.ddPlateState.Items.Add("IL-Illinois            ")
        Me.ddPlateState.Items.Add("IN-Indiana             ")
        Me.ddPlateState.Items.Add("IA-Iowa                ")
        Me.ddPlateState.Items.Add("JA-Jalisco             ")
        Me.ddPlateState.Items.Add("KS-Kansas              ")
        Me.ddPlateState.Items.Add("KY-Kentucky            ")
        Me.ddPlateState.Items.Add("LA-Louisiana           ")
        Me.ddPlateState.Items.Add("ME-Maine               ")
        Me.ddPlateState.Items.Add("MB-Manitoba            ")
        Me.ddPlateState.Items.Add("MD-Maryland            ")
        Me.ddPlateState.Items.Add("MA-Massachusetts       ")
        Me.ddPlateState.Items.Add("MX-Mexico              ")
        Me.ddPlateState.Items.Add("MI-Michigan            ")
        Me.ddPlateState.Items.Add("MC-Michoacán           ")
        Me.ddPlateState.Items.Add("MN-Minnesota           ")
        Me.ddPlateState.Items.Add("MS-Mississippi         ")
        Me.ddPlateState.Items.Add("MO-Missouri            ")
        Me.ddPlateState.Items.Add("MT-Montana             ")
        Me.ddPlateState.Items.Add("MR-Morelos             ")
        Me.ddPlateState.Items.Add("NA-Nayarit             ")
        Me.ddPlateState.Items.Add("NE-Nebraska            ")
        Me.ddPlateState.Items.Add("NV-Nevada              ")
        Me.ddPlateState.Items.Add("NK-New Brunswick       ")
        Me.ddPlateState.Items.Add("NH-New Hampshire       ")
        Me.ddPlateState.Items.Add("NJ-New Jersey          ")
        Me.ddPlateState.Items.Add("NM-New Mexico          ")
        Me.ddPlateState.Items.Add("NY-New York            ")
        Me.ddPlateState.Items.Add("NF-Newfoundland        ")
        Me.ddPlateState.Items.Add("NO-None                ")
        Me.ddPlateState.Items.Add("NC-North Carolina      ")
        Me.ddPlateState.Items.Add("ND-North Dakota        ")
        Me.ddPlateState.Items.Add("NT-Northwest Territory ")
        Me.ddPlateState.Items.Add("NS-Nova Scotia         ")
        Me.ddPlateState.Items.Add("NL-Nuevo León          ")
        Me.ddPlateState.Items.Add("OA-Oaxaca              ")
        Me.ddPlateState.Items.Add("OH-Ohio                ")
        Me.ddPlateState.Items.Add("OK-Oklahoma            ")
        Me.ddPlateState.Items.Add("ON-Ontario             ")
        Me.ddPlateState.Items.Add("OR-Oregon              ")
        Me.ddPlateState.Items.Add("PA-Pennsylvania        ")
        Me.ddPlateState.Items.Add("PE-Prince Edward Island")
        Me.ddPlateState.Items.Add("PU-Puebla              ")
        Me.ddPlateState.Items.Add("PR-Puerto Rico         ")
        Me.ddPlateState.Items.Add("PQ-Quebec              ")
        Me.ddPlateState.Items.Add("QT-Querétaro           ")
        Me.ddPlateState.Items.Add("QR-Quintana Roo        ")
        Me.ddPlateState.Items.Add("RI-Rhode Island        ")
        Me.ddPlateState.Items.Add("SL-San Luis Potosív    ")
        Me.ddPlateState.Items.Add("SN-Saskatchewan        ")
        Me.ddPlateState.Items.Add("SI-Sinaloa             ")
        Me.ddPlateState.Items.Add("SO-Sonora              ")
        Me.ddPlateState.Items.Add("SC-South Carolina      ")
        Me.ddPlateState.Items.Add("SD-South Dakota        ")
        Me.ddPlateState.Items.Add("TB-Tabasco             ")
        Me.ddPlateState.Items.Add("TM-Tamaulipas          ")
        Me.ddPlateState.Items.Add("TN-Tennessee           ")
        Me.ddPlateState.Items.Add("TX-Texas               ")
        Me.ddPlateState.Items.Add("TL-Tlaxcala            ")
        Me.ddPlateState.Items.Add("US-US Government       ")
        Me.ddPlateState.Items.Add("XX-Unknown             ")
        Me.ddPlateState.Items.Add("UT-Utah                ")
        Me.ddPlateState.Items.Add("VE-Veracruz            ")
        Me.ddPlateState.Items.Add("VT-Vermont             ")
        Me.ddPlateState.Items.Add("VI-Virgin Islands      ")
        Me.ddPlateState.Items.Add("VA-Virginia            ")
        Me.ddPlateState.Items.Add("WA-Washington          ")
        Me.ddPlateState.Items.Add("WV-West Virginia       ")
        Me.ddPlateState.Items.Add("WI-Wisconsin           ")
        Me.ddPlateState.Items.Add("WY-Wyoming             ")
        Me.ddPlateState.Items.Add("YU-Yucatán             ")
        Me.ddPlateState.Items.Add("YT-Yukon Territory     ")
        Me.ddPlateState.Items.Add("ZA-Zacatecas           ")
        Me.ddPlateState.Location = New System.Drawing.Point(56, 50)
        Me.ddPlateState.Name = "ddPlateState"
        Me.ddPlateState.Size = New System.Drawing.Size(172, 22)
        Me.ddPlateState.TabIndex = 63
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 20)
        Me.Label1.Text = "State: "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 20)
        Me.Label2.Text = "Plate: "
        '
        'btnPrev2
        '
        Me.btnPrev2.Location = New System.Drawing.Point(56, 131)
        Me.btnPrev2.Name = "btnPrev2"
        Me.btnPrev2.Size = New System.Drawing.Size(96, 20)
        Me.btnPrev2.TabIndex = 56
        Me.btnPrev2.Text = "<< Start Over"
        '
        'btnNext2
        '
        Me.btnNext2.Location = New System.Drawing.Point(158, 131)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.Size = New System.Drawing.Size(70, 20)
        Me.btnNext2.TabIndex = 55
        Me.btnNext2.Text = "Next >>"
        '
        'ddYear
        '
        Me.ddYear.Items.Add("10-2010")
        Me.ddYear.Items.Add("11-2011")
        Me.ddYear.Items.Add("12-2012")
        Me.ddYear.Items.Add("13-2013")
        Me.ddYear.Items.Add("14-2014")
        Me.ddYear.Items.Add("15-2015")
        Me.ddYear.Location = New System.Drawing.Point(145, 104)
        Me.ddYear.Name = "ddYear"
        Me.ddYear.Size = New System.Drawing.Size(83, 22)
        Me.ddYear.TabIndex = 19
        '
        'ddMonth
        '
        Me.ddMonth.Items.Add("01-Jan")
        Me.ddMonth.Items.Add("02-Feb")
        Me.ddMonth.Items.Add("03-Mar")
        Me.ddMonth.Items.Add("04-Apr")
        Me.ddMonth.Items.Add("05-May")
        Me.ddMonth.Items.Add("06-Jun")
        Me.ddMonth.Items.Add("07-Jul")
        Me.ddMonth.Items.Add("08-Aug")
        Me.ddMonth.Items.Add("09-Sep")
        Me.ddMonth.Items.Add("10-Oct")
        Me.ddMonth.Items.Add("11-Nov")
        Me.ddMonth.Items.Add("12-Dec")
        Me.ddMonth.Location = New System.Drawing.Point(56, 104)
        Me.ddMonth.Name = "ddMonth"
        Me.ddMonth.Size = New System.Drawing.Size(83, 22)
        Me.ddMonth.TabIndex = 18
        '
        'lblExp
        '
        Me.lblExp.Location = New System.Drawing.Point(6, 102)
        Me.lblExp.Name = "lblExp"
        Me.lblExp.Size = New System.Drawing.Size(59, 45)
        Me.lblExp.Text = "Exp. MM/YY: "
        '
        'ddPlateType
        '
        Me.ddPlateType.Location = New System.Drawing.Point(56, 77)
        Me.ddPlateType.Name = "ddPlateType"
        Me.ddPlateType.Size = New System.Drawing.Size(172, 22)
        Me.ddPlateType.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 20)
        Me.Label3.Text = "Type: "
        '
        'mnuForms
        '
        Me.mnuForms.MenuItems.Add(Me.mnuItmOptions)
        Me.mnuForms.MenuItems.Add(Me.mnuItmLogOut)
        '
        'mnuItmOptions
        '
        Me.mnuItmOptions.MenuItems.Add(Me.mnItmMainMenu)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmCitationList)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmSync)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmOptionScreen)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmGoToMain)
        Me.mnuItmOptions.Text = "Menu Options"
        '
        'mnItmMainMenu
        '
        Me.mnItmMainMenu.Text = "Main Menu"
        '
        'mnuItmCitationList
        '
        Me.mnuItmCitationList.Text = "Citation List"
        '
        'mnuItmSync
        '
        Me.mnuItmSync.Text = "Sync Screen"
        '
        'mnuItmOptionScreen
        '
        Me.mnuItmOptionScreen.Text = "Options Screen"
        '
        'mnuItmGoToMain
        '
        Me.mnuItmGoToMain.Text = "Close"
        '
        'mnuItmLogOut
        '
        Me.mnuItmLogOut.Text = "LogOut"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlValidatePlate)
        Me.Controls.Add(Me.pnlPlateInfoEntry)
        Me.Controls.Add(Me.pnlVehicleInfo3)
        Me.Controls.Add(Me.pnlViolation)
        Me.Controls.Add(Me.pnlLocationInfo5)
        Me.Controls.Add(Me.pnlReview)
        Me.Menu = Me.mnuForms
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.Text = "RALTANOR Handheld"
        Me.pnlValidatePlate.ResumeLayout(False)
        Me.pnlReview.ResumeLayout(False)
        Me.pnlLocationInfo5.ResumeLayout(False)
        Me.pnlViolation.ResumeLayout(False)
        Me.pnlVehicleInfo3.ResumeLayout(False)
        Me.pnlPlateInfoEntry.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlValidatePlate As System.Windows.Forms.Panel
    Friend WithEvents txtValPlateNbr As System.Windows.Forms.TextBox
    Friend WithEvents btnCheckPlate As System.Windows.Forms.Button
    Friend WithEvents ddValPlateState As System.Windows.Forms.ComboBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblPlate As System.Windows.Forms.Label
    Friend WithEvents lblVehicleInfo As System.Windows.Forms.Label
    Friend WithEvents lblPermits As System.Windows.Forms.Label
    Friend WithEvents pnlReview As System.Windows.Forms.Panel
    Friend WithEvents btnStartOver As System.Windows.Forms.Button
    Friend WithEvents btnPrev7 As System.Windows.Forms.Button
    Friend WithEvents btnSaveAndPrint As System.Windows.Forms.Button
    Friend WithEvents lstBoxReview As System.Windows.Forms.ListBox
    Friend WithEvents lblReviewHeader As System.Windows.Forms.Label
    Friend WithEvents pnlLocationInfo5 As System.Windows.Forms.Panel
    Friend WithEvents btnPrev5 As System.Windows.Forms.Button
    Friend WithEvents btnNext5 As System.Windows.Forms.Button
    Friend WithEvents lnkLabelCommentsLookup As System.Windows.Forms.LinkLabel
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtLocationComments As System.Windows.Forms.TextBox
    Friend WithEvents lblMeterNbr As System.Windows.Forms.Label
    Friend WithEvents txtMeterNbr As System.Windows.Forms.TextBox
    Friend WithEvents ddLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblLocationHeader As System.Windows.Forms.Label
    Friend WithEvents pnlViolation As System.Windows.Forms.Panel
    Friend WithEvents btnPrev4 As System.Windows.Forms.Button
    Friend WithEvents btnNext4 As System.Windows.Forms.Button
    Friend WithEvents ddViolation As System.Windows.Forms.ComboBox
    Friend WithEvents lblFee As System.Windows.Forms.Label
    Friend WithEvents txtViolationFee As System.Windows.Forms.TextBox
    Friend WithEvents lblViolation As System.Windows.Forms.Label
    Friend WithEvents lblViolationHeader As System.Windows.Forms.Label
    Friend WithEvents pnlVehicleInfo3 As System.Windows.Forms.Panel
    Friend WithEvents btnPrev3 As System.Windows.Forms.Button
    Friend WithEvents btnNext3 As System.Windows.Forms.Button
    Friend WithEvents ddStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblStyle As System.Windows.Forms.Label
    Friend WithEvents ddColor As System.Windows.Forms.ComboBox
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents ddModel As System.Windows.Forms.ComboBox
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents ddMake As System.Windows.Forms.ComboBox
    Friend WithEvents lblMake As System.Windows.Forms.Label
    Friend WithEvents lblVehicleInfoHdr As System.Windows.Forms.Label
    Friend WithEvents pnlPlateInfoEntry As System.Windows.Forms.Panel
    Friend WithEvents txtPlateNbr As System.Windows.Forms.TextBox
    Friend WithEvents ddPlateState As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPrev2 As System.Windows.Forms.Button
    Friend WithEvents btnNext2 As System.Windows.Forms.Button
    Friend WithEvents ddYear As System.Windows.Forms.ComboBox
    Friend WithEvents ddMonth As System.Windows.Forms.ComboBox
    Friend WithEvents lblExp As System.Windows.Forms.Label
    Friend WithEvents ddPlateType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPlateInfoHeader As System.Windows.Forms.Label
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
    Private WithEvents mnuForms As System.Windows.Forms.MainMenu
    Friend WithEvents mnuItmOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmCitationList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmOptionScreen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmGoToMain As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmLogOut As System.Windows.Forms.MenuItem
    Friend WithEvents mnItmMainMenu As System.Windows.Forms.MenuItem
    Friend WithEvents lblTest As System.Windows.Forms.Label
    Friend WithEvents txtViolationFeeDesc As System.Windows.Forms.TextBox

End Class
