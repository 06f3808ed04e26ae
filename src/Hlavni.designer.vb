Partial Class Hlavni
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Hlavni))
        Me.OFD1 = New System.Windows.Forms.OpenFileDialog()
        Me.GBImpSou = New System.Windows.Forms.GroupBox()
        Me.BLoadFile = New PJControls.PJButton()
        Me.CBKodovani = New PJControls.PJComboBox()
        Me.TBOddel = New PJControls.PJTextBox()
        Me.NUDPorList = New PJControls.PJNumericUpDown()
        Me.TBList = New PJControls.PJTextBox()
        Me.BVybSou = New PJControls.PJButton()
        Me.TBVybSou = New PJControls.PJTextBox()
        Me.RBXml = New System.Windows.Forms.RadioButton()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RBCsv = New System.Windows.Forms.RadioButton()
        Me.RBXlsAlter = New System.Windows.Forms.RadioButton()
        Me.RBXls = New System.Windows.Forms.RadioButton()
        Me.LVybSou = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LPolozek = New System.Windows.Forms.Label()
        Me.GVData = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RBProdejka = New System.Windows.Forms.RadioButton()
        Me.RBOprDoklP = New System.Windows.Forms.RadioButton()
        Me.RBProformaFP = New System.Windows.Forms.RadioButton()
        Me.RBZavazekP = New System.Windows.Forms.RadioButton()
        Me.RBZalFP = New System.Windows.Forms.RadioButton()
        Me.RBVruboP = New System.Windows.Forms.RadioButton()
        Me.RBPenaleV = New System.Windows.Forms.RadioButton()
        Me.RBOprDoklV = New System.Windows.Forms.RadioButton()
        Me.RBOstPohlV = New System.Windows.Forms.RadioButton()
        Me.RBProformaFV = New System.Windows.Forms.RadioButton()
        Me.RBZalFV = New System.Windows.Forms.RadioButton()
        Me.RBFakP = New System.Windows.Forms.RadioButton()
        Me.RBFakV = New System.Windows.Forms.RadioButton()
        Me.RBInventura = New System.Windows.Forms.RadioButton()
        Me.RBVruboV = New System.Windows.Forms.RadioButton()
        Me.RBObjPri = New System.Windows.Forms.RadioButton()
        Me.RBObjVyd = New System.Windows.Forms.RadioButton()
        Me.RBPrijem = New System.Windows.Forms.RadioButton()
        Me.RBVydej = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CBFirma = New PJControls.PJComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LFirma = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.NUDOdRow = New PJControls.PJNumericUpDown()
        Me.NUDCutRow = New PJControls.PJNumericUpDown()
        Me.NUDDokl = New PJControls.PJNumericUpDown()
        Me.TBDokl = New PJControls.PJTextBox()
        Me.CBSablona = New PJControls.PJComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TBItemElement = New PJControls.PJTextBox()
        Me.LItemXml = New System.Windows.Forms.Label()
        Me.ChBAtributy = New System.Windows.Forms.CheckBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.LXmlCisDokl = New System.Windows.Forms.Label()
        Me.NUDXmlCisDokl = New System.Windows.Forms.NumericUpDown()
        Me.GBZalKarty = New System.Windows.Forms.GroupBox()
        Me.TBCenSkp = New PJControls.PJTextBox()
        Me.ChBZalozKarty = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GBSablona = New System.Windows.Forms.GroupBox()
        Me.BSaveSabl = New PJControls.PJButton()
        Me.BDelSabl = New PJControls.PJButton()
        Me.BRenameSabl = New PJControls.PJButton()
        Me.BKopieSabl = New PJControls.PJButton()
        Me.TBDatum = New PJControls.PJTextBox()
        Me.TBIntPoznamka = New PJControls.PJTextBox()
        Me.NUDCelkem1Sniz = New PJControls.PJNumericUpDown()
        Me.NUDCelkem2Sniz = New PJControls.PJNumericUpDown()
        Me.NUDCelkemPlneDPH = New PJControls.PJNumericUpDown()
        Me.NUDCelkem0DPH = New PJControls.PJNumericUpDown()
        Me.NUDCenaZaMj = New PJControls.PJNumericUpDown()
        Me.NUDSkladCleneni = New PJControls.PJNumericUpDown()
        Me.NUDMnozs = New PJControls.PJNumericUpDown()
        Me.NUDMj = New PJControls.PJNumericUpDown()
        Me.NUDNazZas = New PJControls.PJNumericUpDown()
        Me.NUDEan = New PJControls.PJNumericUpDown()
        Me.NUDKodZas = New PJControls.PJNumericUpDown()
        Me.TBDphHigh = New PJControls.PJTextBox()
        Me.TBDph2 = New PJControls.PJTextBox()
        Me.TBDph1 = New PJControls.PJTextBox()
        Me.TBDph0 = New PJControls.PJTextBox()
        Me.NUDDph = New PJControls.PJNumericUpDown()
        Me.NUDCelkemPlneDPHProdej = New PJControls.PJNumericUpDown()
        Me.NUDCelkem2SnizProdej = New PJControls.PJNumericUpDown()
        Me.NUDCelkem1SnizProdej = New PJControls.PJNumericUpDown()
        Me.NUDCelkem0DPHProdej = New PJControls.PJNumericUpDown()
        Me.NUDCenaZaMjProdej = New PJControls.PJNumericUpDown()
        Me.ChBVynechRowBezKodu = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ChBVynechRowBezMn = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BAktAdrSkl = New PJControls.PJButton()
        Me.BZak = New PJControls.PJButton()
        Me.CBZak = New PJControls.PJComboBox()
        Me.BStred = New PJControls.PJButton()
        Me.CBStred = New PJControls.PJComboBox()
        Me.BAdresa = New PJControls.PJButton()
        Me.CBAdr = New PJControls.PJComboBox()
        Me.BSklad = New PJControls.PJButton()
        Me.CBSklad = New PJControls.PJComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LOdb = New System.Windows.Forms.Label()
        Me.Ltxt12 = New System.Windows.Forms.Label()
        Me.Ltxt11 = New System.Windows.Forms.Label()
        Me.Ltxt10 = New System.Windows.Forms.Label()
        Me.Ltxt1 = New System.Windows.Forms.Label()
        Me.Ltxt7 = New System.Windows.Forms.Label()
        Me.Ltxt5 = New System.Windows.Forms.Label()
        Me.Ltxt2 = New System.Windows.Forms.Label()
        Me.Ltxt4 = New System.Windows.Forms.Label()
        Me.Ltxt3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GBHead = New System.Windows.Forms.GroupBox()
        Me.NUDHeadCol = New PJControls.PJNumericUpDown()
        Me.NUDHeadRow = New PJControls.PJNumericUpDown()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.ChBHeadCol = New System.Windows.Forms.CheckBox()
        Me.GBHeadItem = New System.Windows.Forms.GroupBox()
        Me.CBZpusZaokr = New PJControls.PJComboBox()
        Me.NUDIco = New PJControls.PJNumericUpDown()
        Me.NUDZak = New PJControls.PJNumericUpDown()
        Me.NUDDatSplat = New PJControls.PJNumericUpDown()
        Me.NUDStr = New PJControls.PJNumericUpDown()
        Me.NUDDatDuzp = New PJControls.PJNumericUpDown()
        Me.NUDZpuUhr = New PJControls.PJNumericUpDown()
        Me.NUDDatVys = New PJControls.PJNumericUpDown()
        Me.NUDText = New PJControls.PJNumericUpDown()
        Me.NUDVarSym = New PJControls.PJNumericUpDown()
        Me.NUDCisFak = New PJControls.PJNumericUpDown()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ChBCisDoklNeimport = New System.Windows.Forms.CheckBox()
        Me.LVarSym = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.LZpusZaokr = New System.Windows.Forms.Label()
        Me.LDatSpl = New System.Windows.Forms.Label()
        Me.LZpuUhr = New System.Windows.Forms.Label()
        Me.LDatDUZP = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Ltxt17 = New System.Windows.Forms.Label()
        Me.Ltxt16 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.LHead = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ChBHead = New System.Windows.Forms.CheckBox()
        Me.BFirmy = New PJControls.PJButton()
        Me.BSaveDokl = New PJControls.PJButton()
        Me.BClose = New PJControls.PJButton()
        Me.BNastav = New PJControls.PJButton()
        Me.Logo = New System.Windows.Forms.PictureBox()
        Me.GBImpSou.SuspendLayout()
        CType(Me.GVData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUDXmlCisDokl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBZalKarty.SuspendLayout()
        Me.GBSablona.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GBHead.SuspendLayout()
        Me.GBHeadItem.SuspendLayout()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OFD1
        '
        Me.OFD1.FileName = "OFD1"
        '
        'GBImpSou
        '
        Me.GBImpSou.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBImpSou.Controls.Add(Me.BLoadFile)
        Me.GBImpSou.Controls.Add(Me.CBKodovani)
        Me.GBImpSou.Controls.Add(Me.TBOddel)
        Me.GBImpSou.Controls.Add(Me.NUDPorList)
        Me.GBImpSou.Controls.Add(Me.TBList)
        Me.GBImpSou.Controls.Add(Me.BVybSou)
        Me.GBImpSou.Controls.Add(Me.TBVybSou)
        Me.GBImpSou.Controls.Add(Me.RBXml)
        Me.GBImpSou.Controls.Add(Me.Label31)
        Me.GBImpSou.Controls.Add(Me.Label5)
        Me.GBImpSou.Controls.Add(Me.Label4)
        Me.GBImpSou.Controls.Add(Me.Label2)
        Me.GBImpSou.Controls.Add(Me.RBCsv)
        Me.GBImpSou.Controls.Add(Me.RBXlsAlter)
        Me.GBImpSou.Controls.Add(Me.RBXls)
        Me.GBImpSou.Controls.Add(Me.LVybSou)
        Me.GBImpSou.Controls.Add(Me.Label1)
        Me.GBImpSou.Location = New System.Drawing.Point(5, 49)
        Me.GBImpSou.Name = "GBImpSou"
        Me.GBImpSou.Size = New System.Drawing.Size(1444, 101)
        Me.GBImpSou.TabIndex = 11
        Me.GBImpSou.TabStop = False
        Me.GBImpSou.Text = "Vyberte soubor pro import"
        '
        'BLoadFile
        '
        Me.BLoadFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BLoadFile.BackColor = System.Drawing.Color.Yellow
        Me.BLoadFile.BottomShadow = 4
        Me.BLoadFile.EndShadow = 4
        Me.BLoadFile.FlatAppearance.BorderSize = 0
        Me.BLoadFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BLoadFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BLoadFile.Location = New System.Drawing.Point(1303, 57)
        Me.BLoadFile.Name = "BLoadFile"
        Me.BLoadFile.NewBorderColor = System.Drawing.Color.Black
        Me.BLoadFile.NewBorderSize = 1
        Me.BLoadFile.Radius = 10
        Me.BLoadFile.Shadow = True
        Me.BLoadFile.Size = New System.Drawing.Size(135, 38)
        Me.BLoadFile.StartShadow = 0
        Me.BLoadFile.TabIndex = 45
        Me.BLoadFile.Text = "Načíst soubor"
        Me.BLoadFile.TopShadow = 0
        Me.BLoadFile.UseVisualStyleBackColor = False
        '
        'CBKodovani
        '
        Me.CBKodovani.BottomShadow = 2
        Me.CBKodovani.EndShadow = 2
        Me.CBKodovani.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBKodovani.FormattingEnabled = True
        Me.CBKodovani.Location = New System.Drawing.Point(819, 73)
        Me.CBKodovani.Name = "CBKodovani"
        Me.CBKodovani.NewBorderColor = System.Drawing.Color.Navy
        Me.CBKodovani.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBKodovani.Radius = 5
        Me.CBKodovani.Shadow = True
        Me.CBKodovani.Size = New System.Drawing.Size(121, 24)
        Me.CBKodovani.StartShadow = 3
        Me.CBKodovani.TabIndex = 44
        Me.CBKodovani.TopShadow = 3
        '
        'TBOddel
        '
        Me.TBOddel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBOddel.BottomShadow = 2
        Me.TBOddel.EndShadow = 2
        Me.TBOddel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBOddel.Location = New System.Drawing.Point(713, 74)
        Me.TBOddel.Name = "TBOddel"
        Me.TBOddel.NewBorderColor = System.Drawing.Color.Navy
        Me.TBOddel.Radius = 5
        Me.TBOddel.Shadow = True
        Me.TBOddel.Size = New System.Drawing.Size(100, 23)
        Me.TBOddel.StartShadow = 3
        Me.TBOddel.TabIndex = 43
        Me.TBOddel.TopShadow = 3
        '
        'NUDPorList
        '
        Me.NUDPorList.BackColor = System.Drawing.Color.White
        Me.NUDPorList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDPorList.BottomShadow = 0
        Me.NUDPorList.EndShadow = 0
        Me.NUDPorList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDPorList.Location = New System.Drawing.Point(430, 72)
        Me.NUDPorList.MinValue = 1
        Me.NUDPorList.Name = "NUDPorList"
        Me.NUDPorList.PaddingLeft = 5
        Me.NUDPorList.Radius = 10
        Me.NUDPorList.Shadow = True
        Me.NUDPorList.Size = New System.Drawing.Size(89, 26)
        Me.NUDPorList.StartShadow = 2
        Me.NUDPorList.TabIndex = 42
        Me.NUDPorList.TopShadow = 2
        Me.NUDPorList.Value = "1"
        '
        'TBList
        '
        Me.TBList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBList.BottomShadow = 2
        Me.TBList.EndShadow = 2
        Me.TBList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBList.Location = New System.Drawing.Point(128, 74)
        Me.TBList.Name = "TBList"
        Me.TBList.NewBorderColor = System.Drawing.Color.Navy
        Me.TBList.Radius = 5
        Me.TBList.Shadow = True
        Me.TBList.Size = New System.Drawing.Size(100, 23)
        Me.TBList.StartShadow = 3
        Me.TBList.TabIndex = 41
        Me.TBList.TopShadow = 3
        '
        'BVybSou
        '
        Me.BVybSou.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BVybSou.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BVybSou.BottomShadow = 4
        Me.BVybSou.EndShadow = 4
        Me.BVybSou.FlatAppearance.BorderSize = 0
        Me.BVybSou.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BVybSou.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BVybSou.Location = New System.Drawing.Point(1303, 13)
        Me.BVybSou.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.BVybSou.Name = "BVybSou"
        Me.BVybSou.NewBorderColor = System.Drawing.Color.Black
        Me.BVybSou.NewBorderSize = 1
        Me.BVybSou.Radius = 10
        Me.BVybSou.Shadow = True
        Me.BVybSou.Size = New System.Drawing.Size(135, 38)
        Me.BVybSou.StartShadow = 0
        Me.BVybSou.TabIndex = 40
        Me.BVybSou.Text = "Vybrat soubor"
        Me.BVybSou.TopShadow = 0
        Me.BVybSou.UseVisualStyleBackColor = False
        '
        'TBVybSou
        '
        Me.TBVybSou.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBVybSou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBVybSou.BottomShadow = 2
        Me.TBVybSou.EndShadow = 2
        Me.TBVybSou.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBVybSou.Location = New System.Drawing.Point(7, 19)
        Me.TBVybSou.Name = "TBVybSou"
        Me.TBVybSou.NewBorderColor = System.Drawing.Color.Navy
        Me.TBVybSou.Radius = 5
        Me.TBVybSou.Shadow = True
        Me.TBVybSou.Size = New System.Drawing.Size(1291, 23)
        Me.TBVybSou.StartShadow = 3
        Me.TBVybSou.TabIndex = 39
        Me.TBVybSou.TopShadow = 3
        '
        'RBXml
        '
        Me.RBXml.AutoSize = True
        Me.RBXml.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBXml.Location = New System.Drawing.Point(963, 75)
        Me.RBXml.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.RBXml.Name = "RBXml"
        Me.RBXml.Size = New System.Drawing.Size(106, 21)
        Me.RBXml.TabIndex = 38
        Me.RBXml.Text = "xml struktura"
        Me.RBXml.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label31.Location = New System.Drawing.Point(428, 56)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(67, 15)
        Me.Label31.TabIndex = 27
        Me.Label31.Text = "pořadí listu"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(710, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "oddělovač"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(819, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 15)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "kódování"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(125, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "list"
        '
        'RBCsv
        '
        Me.RBCsv.AutoSize = True
        Me.RBCsv.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBCsv.Location = New System.Drawing.Point(543, 75)
        Me.RBCsv.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.RBCsv.Name = "RBCsv"
        Me.RBCsv.Size = New System.Drawing.Size(164, 21)
        Me.RBCsv.TabIndex = 6
        Me.RBCsv.Text = "csv,txt s oddělovačem"
        Me.RBCsv.UseVisualStyleBackColor = True
        '
        'RBXlsAlter
        '
        Me.RBXlsAlter.AutoSize = True
        Me.RBXlsAlter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBXlsAlter.Location = New System.Drawing.Point(251, 75)
        Me.RBXlsAlter.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.RBXlsAlter.Name = "RBXlsAlter"
        Me.RBXlsAlter.Size = New System.Drawing.Size(174, 21)
        Me.RBXlsAlter.TabIndex = 5
        Me.RBXlsAlter.Text = "xls - alternativní načtení"
        Me.RBXlsAlter.UseVisualStyleBackColor = True
        '
        'RBXls
        '
        Me.RBXls.AutoSize = True
        Me.RBXls.Checked = True
        Me.RBXls.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBXls.Location = New System.Drawing.Point(6, 75)
        Me.RBXls.Name = "RBXls"
        Me.RBXls.Size = New System.Drawing.Size(116, 21)
        Me.RBXls.TabIndex = 4
        Me.RBXls.TabStop = True
        Me.RBXls.Text = "xls - MS Office"
        Me.RBXls.UseVisualStyleBackColor = True
        '
        'LVybSou
        '
        Me.LVybSou.AutoSize = True
        Me.LVybSou.Location = New System.Drawing.Point(89, 45)
        Me.LVybSou.Margin = New System.Windows.Forms.Padding(0)
        Me.LVybSou.Name = "LVybSou"
        Me.LVybSou.Size = New System.Drawing.Size(50, 13)
        Me.LVybSou.TabIndex = 3
        Me.LVybSou.Text = "LVybSou"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 45)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Vybraný soubor:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 19)
        Me.Label3.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Začít od řádku"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 707)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Položek:"
        '
        'LPolozek
        '
        Me.LPolozek.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LPolozek.AutoSize = True
        Me.LPolozek.Location = New System.Drawing.Point(53, 707)
        Me.LPolozek.Margin = New System.Windows.Forms.Padding(0)
        Me.LPolozek.Name = "LPolozek"
        Me.LPolozek.Size = New System.Drawing.Size(51, 13)
        Me.LPolozek.TabIndex = 14
        Me.LPolozek.Text = "LPolozek"
        '
        'GVData
        '
        Me.GVData.AllowUserToAddRows = False
        Me.GVData.AllowUserToDeleteRows = False
        Me.GVData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GVData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GVData.Location = New System.Drawing.Point(5, 595)
        Me.GVData.Name = "GVData"
        Me.GVData.Size = New System.Drawing.Size(1444, 106)
        Me.GVData.TabIndex = 15
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.RBProdejka)
        Me.GroupBox2.Controls.Add(Me.RBOprDoklP)
        Me.GroupBox2.Controls.Add(Me.RBProformaFP)
        Me.GroupBox2.Controls.Add(Me.RBZavazekP)
        Me.GroupBox2.Controls.Add(Me.RBZalFP)
        Me.GroupBox2.Controls.Add(Me.RBVruboP)
        Me.GroupBox2.Controls.Add(Me.RBPenaleV)
        Me.GroupBox2.Controls.Add(Me.RBOprDoklV)
        Me.GroupBox2.Controls.Add(Me.RBOstPohlV)
        Me.GroupBox2.Controls.Add(Me.RBProformaFV)
        Me.GroupBox2.Controls.Add(Me.RBZalFV)
        Me.GroupBox2.Controls.Add(Me.RBFakP)
        Me.GroupBox2.Controls.Add(Me.RBFakV)
        Me.GroupBox2.Controls.Add(Me.RBInventura)
        Me.GroupBox2.Controls.Add(Me.RBVruboV)
        Me.GroupBox2.Controls.Add(Me.RBObjPri)
        Me.GroupBox2.Controls.Add(Me.RBObjVyd)
        Me.GroupBox2.Controls.Add(Me.RBPrijem)
        Me.GroupBox2.Controls.Add(Me.RBVydej)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 151)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1444, 64)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Zvolte doklad"
        '
        'RBProdejka
        '
        Me.RBProdejka.AutoSize = True
        Me.RBProdejka.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBProdejka.Location = New System.Drawing.Point(273, 36)
        Me.RBProdejka.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBProdejka.Name = "RBProdejka"
        Me.RBProdejka.Size = New System.Drawing.Size(121, 19)
        Me.RBProdejka.TabIndex = 47
        Me.RBProdejka.TabStop = True
        Me.RBProdejka.Text = "Prodejka"
        Me.RBProdejka.UseVisualStyleBackColor = True
        '
        'RBOprDoklP
        '
        Me.RBOprDoklP.AutoSize = True
        Me.RBOprDoklP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBOprDoklP.Location = New System.Drawing.Point(983, 36)
        Me.RBOprDoklP.MinimumSize = New System.Drawing.Size(180, 0)
        Me.RBOprDoklP.Name = "RBOprDoklP"
        Me.RBOprDoklP.Size = New System.Drawing.Size(187, 19)
        Me.RBOprDoklP.TabIndex = 46
        Me.RBOprDoklP.TabStop = True
        Me.RBOprDoklP.Text = " Přijatý opravný daňový doklad"
        Me.RBOprDoklP.UseVisualStyleBackColor = True
        '
        'RBProformaFP
        '
        Me.RBProformaFP.AutoSize = True
        Me.RBProformaFP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBProformaFP.Location = New System.Drawing.Point(824, 36)
        Me.RBProformaFP.MinimumSize = New System.Drawing.Size(140, 0)
        Me.RBProformaFP.Name = "RBProformaFP"
        Me.RBProformaFP.Size = New System.Drawing.Size(153, 19)
        Me.RBProformaFP.TabIndex = 45
        Me.RBProformaFP.TabStop = True
        Me.RBProformaFP.Text = "Přijatá proforma faktura"
        Me.RBProformaFP.UseVisualStyleBackColor = True
        '
        'RBZavazekP
        '
        Me.RBZavazekP.AutoSize = True
        Me.RBZavazekP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBZavazekP.Location = New System.Drawing.Point(689, 36)
        Me.RBZavazekP.MinimumSize = New System.Drawing.Size(120, 0)
        Me.RBZavazekP.Name = "RBZavazekP"
        Me.RBZavazekP.Size = New System.Drawing.Size(120, 19)
        Me.RBZavazekP.TabIndex = 44
        Me.RBZavazekP.TabStop = True
        Me.RBZavazekP.Text = "Závazek"
        Me.RBZavazekP.UseVisualStyleBackColor = True
        '
        'RBZalFP
        '
        Me.RBZalFP.AutoSize = True
        Me.RBZalFP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBZalFP.Location = New System.Drawing.Point(531, 36)
        Me.RBZalFP.MinimumSize = New System.Drawing.Size(140, 0)
        Me.RBZalFP.Name = "RBZalFP"
        Me.RBZalFP.Size = New System.Drawing.Size(152, 19)
        Me.RBZalFP.TabIndex = 43
        Me.RBZalFP.TabStop = True
        Me.RBZalFP.Text = "Přijatá zálohová faktura"
        Me.RBZalFP.UseVisualStyleBackColor = True
        '
        'RBVruboP
        '
        Me.RBVruboP.AutoSize = True
        Me.RBVruboP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBVruboP.Location = New System.Drawing.Point(1181, 36)
        Me.RBVruboP.MinimumSize = New System.Drawing.Size(100, 0)
        Me.RBVruboP.Name = "RBVruboP"
        Me.RBVruboP.Size = New System.Drawing.Size(107, 19)
        Me.RBVruboP.TabIndex = 42
        Me.RBVruboP.TabStop = True
        Me.RBVruboP.Text = "Přijatý vrubopis"
        Me.RBVruboP.UseVisualStyleBackColor = True
        '
        'RBPenaleV
        '
        Me.RBPenaleV.AutoSize = True
        Me.RBPenaleV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBPenaleV.Location = New System.Drawing.Point(1287, 13)
        Me.RBPenaleV.MinimumSize = New System.Drawing.Size(100, 0)
        Me.RBPenaleV.Name = "RBPenaleV"
        Me.RBPenaleV.Size = New System.Drawing.Size(100, 19)
        Me.RBPenaleV.TabIndex = 38
        Me.RBPenaleV.TabStop = True
        Me.RBPenaleV.Text = "Penále"
        Me.RBPenaleV.UseVisualStyleBackColor = True
        '
        'RBOprDoklV
        '
        Me.RBOprDoklV.AutoSize = True
        Me.RBOprDoklV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBOprDoklV.Location = New System.Drawing.Point(983, 13)
        Me.RBOprDoklV.MinimumSize = New System.Drawing.Size(180, 0)
        Me.RBOprDoklV.Name = "RBOprDoklV"
        Me.RBOprDoklV.Size = New System.Drawing.Size(192, 19)
        Me.RBOprDoklV.TabIndex = 40
        Me.RBOprDoklV.TabStop = True
        Me.RBOprDoklV.Text = " Vydaný opravný daňový doklad"
        Me.RBOprDoklV.UseVisualStyleBackColor = True
        '
        'RBOstPohlV
        '
        Me.RBOstPohlV.AutoSize = True
        Me.RBOstPohlV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBOstPohlV.Location = New System.Drawing.Point(689, 13)
        Me.RBOstPohlV.MinimumSize = New System.Drawing.Size(120, 0)
        Me.RBOstPohlV.Name = "RBOstPohlV"
        Me.RBOstPohlV.Size = New System.Drawing.Size(129, 19)
        Me.RBOstPohlV.TabIndex = 39
        Me.RBOstPohlV.TabStop = True
        Me.RBOstPohlV.Text = "Ostatní pohledávka"
        Me.RBOstPohlV.UseVisualStyleBackColor = True
        '
        'RBProformaFV
        '
        Me.RBProformaFV.AutoSize = True
        Me.RBProformaFV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBProformaFV.Location = New System.Drawing.Point(824, 13)
        Me.RBProformaFV.MinimumSize = New System.Drawing.Size(140, 0)
        Me.RBProformaFV.Name = "RBProformaFV"
        Me.RBProformaFV.Size = New System.Drawing.Size(140, 19)
        Me.RBProformaFV.TabIndex = 37
        Me.RBProformaFV.TabStop = True
        Me.RBProformaFV.Text = "Proforma faktura"
        Me.RBProformaFV.UseVisualStyleBackColor = True
        '
        'RBZalFV
        '
        Me.RBZalFV.AutoSize = True
        Me.RBZalFV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBZalFV.Location = New System.Drawing.Point(531, 13)
        Me.RBZalFV.MinimumSize = New System.Drawing.Size(140, 0)
        Me.RBZalFV.Name = "RBZalFV"
        Me.RBZalFV.Size = New System.Drawing.Size(140, 19)
        Me.RBZalFV.TabIndex = 36
        Me.RBZalFV.TabStop = True
        Me.RBZalFV.Text = "Zálohová faktura"
        Me.RBZalFV.UseVisualStyleBackColor = True
        '
        'RBFakP
        '
        Me.RBFakP.AutoSize = True
        Me.RBFakP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBFakP.Location = New System.Drawing.Point(404, 36)
        Me.RBFakP.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBFakP.Name = "RBFakP"
        Me.RBFakP.Size = New System.Drawing.Size(121, 19)
        Me.RBFakP.TabIndex = 22
        Me.RBFakP.TabStop = True
        Me.RBFakP.Text = "Faktura přijatá"
        Me.RBFakP.UseVisualStyleBackColor = True
        '
        'RBFakV
        '
        Me.RBFakV.AutoSize = True
        Me.RBFakV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBFakV.Location = New System.Drawing.Point(404, 13)
        Me.RBFakV.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBFakV.Name = "RBFakV"
        Me.RBFakV.Size = New System.Drawing.Size(121, 19)
        Me.RBFakV.TabIndex = 21
        Me.RBFakV.TabStop = True
        Me.RBFakV.Text = "Faktura vydaná"
        Me.RBFakV.UseVisualStyleBackColor = True
        '
        'RBInventura
        '
        Me.RBInventura.AutoSize = True
        Me.RBInventura.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBInventura.Location = New System.Drawing.Point(273, 13)
        Me.RBInventura.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBInventura.Name = "RBInventura"
        Me.RBInventura.Size = New System.Drawing.Size(125, 19)
        Me.RBInventura.TabIndex = 20
        Me.RBInventura.TabStop = True
        Me.RBInventura.Text = "Inventurní seznam"
        Me.RBInventura.UseVisualStyleBackColor = True
        '
        'RBVruboV
        '
        Me.RBVruboV.AutoSize = True
        Me.RBVruboV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBVruboV.Location = New System.Drawing.Point(1181, 13)
        Me.RBVruboV.MinimumSize = New System.Drawing.Size(100, 0)
        Me.RBVruboV.Name = "RBVruboV"
        Me.RBVruboV.Size = New System.Drawing.Size(100, 19)
        Me.RBVruboV.TabIndex = 35
        Me.RBVruboV.TabStop = True
        Me.RBVruboV.Text = "Vrubopis"
        Me.RBVruboV.UseVisualStyleBackColor = True
        '
        'RBObjPri
        '
        Me.RBObjPri.AutoSize = True
        Me.RBObjPri.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBObjPri.Location = New System.Drawing.Point(136, 36)
        Me.RBObjPri.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBObjPri.Name = "RBObjPri"
        Me.RBObjPri.Size = New System.Drawing.Size(127, 19)
        Me.RBObjPri.TabIndex = 19
        Me.RBObjPri.TabStop = True
        Me.RBObjPri.Text = "Objednávka přijatá"
        Me.RBObjPri.UseVisualStyleBackColor = True
        '
        'RBObjVyd
        '
        Me.RBObjVyd.AutoSize = True
        Me.RBObjVyd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBObjVyd.Location = New System.Drawing.Point(136, 13)
        Me.RBObjVyd.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBObjVyd.Name = "RBObjVyd"
        Me.RBObjVyd.Size = New System.Drawing.Size(131, 19)
        Me.RBObjVyd.TabIndex = 18
        Me.RBObjVyd.TabStop = True
        Me.RBObjVyd.Text = "Objednávka vydaná"
        Me.RBObjVyd.UseVisualStyleBackColor = True
        '
        'RBPrijem
        '
        Me.RBPrijem.AutoSize = True
        Me.RBPrijem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBPrijem.Location = New System.Drawing.Point(9, 36)
        Me.RBPrijem.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBPrijem.Name = "RBPrijem"
        Me.RBPrijem.Size = New System.Drawing.Size(121, 19)
        Me.RBPrijem.TabIndex = 18
        Me.RBPrijem.TabStop = True
        Me.RBPrijem.Text = "Příjemka"
        Me.RBPrijem.UseVisualStyleBackColor = True
        '
        'RBVydej
        '
        Me.RBVydej.AutoSize = True
        Me.RBVydej.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RBVydej.Location = New System.Drawing.Point(9, 13)
        Me.RBVydej.MinimumSize = New System.Drawing.Size(121, 0)
        Me.RBVydej.Name = "RBVydej"
        Me.RBVydej.Size = New System.Drawing.Size(121, 19)
        Me.RBVydej.TabIndex = 17
        Me.RBVydej.TabStop = True
        Me.RBVydej.Text = "Výdejka"
        Me.RBVydej.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.CBSablona)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.GBZalKarty)
        Me.GroupBox3.Controls.Add(Me.GBSablona)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.GBHead)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 216)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1444, 379)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nastavení importu"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.CBFirma)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.LFirma)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.NUDOdRow)
        Me.GroupBox4.Controls.Add(Me.NUDCutRow)
        Me.GroupBox4.Controls.Add(Me.NUDDokl)
        Me.GroupBox4.Controls.Add(Me.TBDokl)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 167)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(714, 73)
        Me.GroupBox4.TabIndex = 109
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Šablona pro import do SW Pohoda"
        '
        'CBFirma
        '
        Me.CBFirma.BottomShadow = 2
        Me.CBFirma.EndShadow = 2
        Me.CBFirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBFirma.FormattingEnabled = True
        Me.CBFirma.Location = New System.Drawing.Point(572, 39)
        Me.CBFirma.Name = "CBFirma"
        Me.CBFirma.NewBorderColor = System.Drawing.Color.Navy
        Me.CBFirma.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBFirma.Radius = 5
        Me.CBFirma.Shadow = True
        Me.CBFirma.Size = New System.Drawing.Size(129, 24)
        Me.CBFirma.StartShadow = 3
        Me.CBFirma.TabIndex = 108
        Me.CBFirma.TopShadow = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(154, 19)
        Me.Label8.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(138, 15)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Ignorovat řádky na konci"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(356, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(116, 15)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "Identifikace dokladu"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(356, 19)
        Me.Label12.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(126, 15)
        Me.Label12.TabIndex = 51
        Me.Label12.Text = "Sloupec iden.dokladu"
        '
        'LFirma
        '
        Me.LFirma.AutoSize = True
        Me.LFirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LFirma.Location = New System.Drawing.Point(569, 24)
        Me.LFirma.Name = "LFirma"
        Me.LFirma.Size = New System.Drawing.Size(70, 15)
        Me.LFirma.TabIndex = 82
        Me.LFirma.Text = "Zvolte firmu"
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label35.Location = New System.Drawing.Point(7, 42)
        Me.Label35.Margin = New System.Windows.Forms.Padding(0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(327, 14)
        Me.Label35.TabIndex = 92
        Me.Label35.Text = "POZOR - pro xml je třeba zadat řádek kde začíná hlavička dokladu"
        '
        'NUDOdRow
        '
        Me.NUDOdRow.BackColor = System.Drawing.Color.White
        Me.NUDOdRow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDOdRow.BottomShadow = 0
        Me.NUDOdRow.EndShadow = 0
        Me.NUDOdRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDOdRow.Location = New System.Drawing.Point(92, 13)
        Me.NUDOdRow.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDOdRow.MinValue = 1
        Me.NUDOdRow.Name = "NUDOdRow"
        Me.NUDOdRow.PaddingLeft = 5
        Me.NUDOdRow.Radius = 10
        Me.NUDOdRow.Shadow = True
        Me.NUDOdRow.Size = New System.Drawing.Size(60, 26)
        Me.NUDOdRow.StartShadow = 2
        Me.NUDOdRow.TabIndex = 94
        Me.NUDOdRow.TopShadow = 2
        Me.NUDOdRow.Value = "1"
        '
        'NUDCutRow
        '
        Me.NUDCutRow.BackColor = System.Drawing.Color.White
        Me.NUDCutRow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCutRow.BottomShadow = 0
        Me.NUDCutRow.EndShadow = 0
        Me.NUDCutRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCutRow.Location = New System.Drawing.Point(294, 13)
        Me.NUDCutRow.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCutRow.MinValue = 0
        Me.NUDCutRow.Name = "NUDCutRow"
        Me.NUDCutRow.PaddingLeft = 5
        Me.NUDCutRow.Radius = 10
        Me.NUDCutRow.Shadow = True
        Me.NUDCutRow.Size = New System.Drawing.Size(60, 26)
        Me.NUDCutRow.StartShadow = 2
        Me.NUDCutRow.TabIndex = 95
        Me.NUDCutRow.TopShadow = 2
        Me.NUDCutRow.Value = "0"
        '
        'NUDDokl
        '
        Me.NUDDokl.BackColor = System.Drawing.Color.White
        Me.NUDDokl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDDokl.BottomShadow = 0
        Me.NUDDokl.EndShadow = 0
        Me.NUDDokl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDDokl.Location = New System.Drawing.Point(485, 13)
        Me.NUDDokl.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDDokl.MinValue = 0
        Me.NUDDokl.Name = "NUDDokl"
        Me.NUDDokl.PaddingLeft = 5
        Me.NUDDokl.Radius = 10
        Me.NUDDokl.Shadow = True
        Me.NUDDokl.Size = New System.Drawing.Size(60, 26)
        Me.NUDDokl.StartShadow = 2
        Me.NUDDokl.TabIndex = 96
        Me.NUDDokl.TopShadow = 2
        Me.NUDDokl.Value = "0"
        '
        'TBDokl
        '
        Me.TBDokl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBDokl.BottomShadow = 2
        Me.TBDokl.EndShadow = 2
        Me.TBDokl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBDokl.Location = New System.Drawing.Point(485, 40)
        Me.TBDokl.Name = "TBDokl"
        Me.TBDokl.NewBorderColor = System.Drawing.Color.Navy
        Me.TBDokl.Radius = 5
        Me.TBDokl.Shadow = True
        Me.TBDokl.Size = New System.Drawing.Size(81, 23)
        Me.TBDokl.StartShadow = 3
        Me.TBDokl.TabIndex = 97
        Me.TBDokl.TopShadow = 3
        '
        'CBSablona
        '
        Me.CBSablona.BottomShadow = 2
        Me.CBSablona.EndShadow = 2
        Me.CBSablona.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBSablona.FormattingEnabled = True
        Me.CBSablona.Location = New System.Drawing.Point(6, 31)
        Me.CBSablona.Name = "CBSablona"
        Me.CBSablona.NewBorderColor = System.Drawing.Color.Navy
        Me.CBSablona.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBSablona.Radius = 5
        Me.CBSablona.Shadow = True
        Me.CBSablona.Size = New System.Drawing.Size(238, 24)
        Me.CBSablona.StartShadow = 3
        Me.CBSablona.TabIndex = 63
        Me.CBSablona.TopShadow = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TBItemElement)
        Me.GroupBox1.Controls.Add(Me.LItemXml)
        Me.GroupBox1.Controls.Add(Me.ChBAtributy)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.LXmlCisDokl)
        Me.GroupBox1.Controls.Add(Me.NUDXmlCisDokl)
        Me.GroupBox1.Location = New System.Drawing.Point(683, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(761, 63)
        Me.GroupBox1.TabIndex = 61
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Nastavení importu xml"
        '
        'TBItemElement
        '
        Me.TBItemElement.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBItemElement.BottomShadow = 2
        Me.TBItemElement.EndShadow = 2
        Me.TBItemElement.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBItemElement.Location = New System.Drawing.Point(256, 32)
        Me.TBItemElement.Name = "TBItemElement"
        Me.TBItemElement.NewBorderColor = System.Drawing.Color.Navy
        Me.TBItemElement.Radius = 5
        Me.TBItemElement.Shadow = True
        Me.TBItemElement.Size = New System.Drawing.Size(100, 23)
        Me.TBItemElement.StartShadow = 3
        Me.TBItemElement.TabIndex = 92
        Me.TBItemElement.TopShadow = 3
        '
        'LItemXml
        '
        Me.LItemXml.Location = New System.Drawing.Point(156, 15)
        Me.LItemXml.Margin = New System.Windows.Forms.Padding(0)
        Me.LItemXml.Name = "LItemXml"
        Me.LItemXml.Size = New System.Drawing.Size(489, 17)
        Me.LItemXml.TabIndex = 91
        Me.LItemXml.Text = "Pokud xml obsahuje více položek pro jeden doklad, zadejte element (vše mezi závork" & _
    "ami<>)"
        '
        'ChBAtributy
        '
        Me.ChBAtributy.AutoSize = True
        Me.ChBAtributy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ChBAtributy.Location = New System.Drawing.Point(11, 34)
        Me.ChBAtributy.Name = "ChBAtributy"
        Me.ChBAtributy.Size = New System.Drawing.Size(136, 19)
        Me.ChBAtributy.TabIndex = 59
        Me.ChBAtributy.Text = "Hodnoty v atributech"
        Me.ChBAtributy.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label33.Location = New System.Drawing.Point(153, 36)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(97, 15)
        Me.Label33.TabIndex = 60
        Me.Label33.Text = "Element položky"
        '
        'LXmlCisDokl
        '
        Me.LXmlCisDokl.AutoSize = True
        Me.LXmlCisDokl.Location = New System.Drawing.Point(629, 34)
        Me.LXmlCisDokl.Name = "LXmlCisDokl"
        Me.LXmlCisDokl.Size = New System.Drawing.Size(121, 13)
        Me.LXmlCisDokl.TabIndex = 85
        Me.LXmlCisDokl.Text = "nepoužito Číslo dokladu"
        Me.LXmlCisDokl.Visible = False
        '
        'NUDXmlCisDokl
        '
        Me.NUDXmlCisDokl.Location = New System.Drawing.Point(668, 11)
        Me.NUDXmlCisDokl.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDXmlCisDokl.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUDXmlCisDokl.Name = "NUDXmlCisDokl"
        Me.NUDXmlCisDokl.Size = New System.Drawing.Size(36, 20)
        Me.NUDXmlCisDokl.TabIndex = 86
        Me.NUDXmlCisDokl.Visible = False
        '
        'GBZalKarty
        '
        Me.GBZalKarty.Controls.Add(Me.TBCenSkp)
        Me.GBZalKarty.Controls.Add(Me.ChBZalozKarty)
        Me.GBZalKarty.Controls.Add(Me.Label16)
        Me.GBZalKarty.Location = New System.Drawing.Point(269, 0)
        Me.GBZalKarty.Name = "GBZalKarty"
        Me.GBZalKarty.Size = New System.Drawing.Size(415, 63)
        Me.GBZalKarty.TabIndex = 60
        Me.GBZalKarty.TabStop = False
        Me.GBZalKarty.Text = "Založení karet"
        '
        'TBCenSkp
        '
        Me.TBCenSkp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBCenSkp.BottomShadow = 2
        Me.TBCenSkp.EndShadow = 2
        Me.TBCenSkp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBCenSkp.Location = New System.Drawing.Point(219, 32)
        Me.TBCenSkp.Name = "TBCenSkp"
        Me.TBCenSkp.NewBorderColor = System.Drawing.Color.Navy
        Me.TBCenSkp.Radius = 5
        Me.TBCenSkp.Shadow = True
        Me.TBCenSkp.Size = New System.Drawing.Size(100, 23)
        Me.TBCenSkp.StartShadow = 3
        Me.TBCenSkp.TabIndex = 59
        Me.TBCenSkp.TopShadow = 3
        '
        'ChBZalozKarty
        '
        Me.ChBZalozKarty.AutoSize = True
        Me.ChBZalozKarty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ChBZalozKarty.Location = New System.Drawing.Point(6, 34)
        Me.ChBZalozKarty.Name = "ChBZalozKarty"
        Me.ChBZalozKarty.Size = New System.Drawing.Size(207, 19)
        Me.ChBZalozKarty.TabIndex = 19
        Me.ChBZalozKarty.Text = "Založit karty pro nenalezené kódy"
        Me.ChBZalozKarty.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(216, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 13)
        Me.Label16.TabIndex = 58
        Me.Label16.Text = "Cenová skupina"
        '
        'GBSablona
        '
        Me.GBSablona.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBSablona.Controls.Add(Me.BSaveSabl)
        Me.GBSablona.Controls.Add(Me.BDelSabl)
        Me.GBSablona.Controls.Add(Me.BRenameSabl)
        Me.GBSablona.Controls.Add(Me.BKopieSabl)
        Me.GBSablona.Controls.Add(Me.TBDatum)
        Me.GBSablona.Controls.Add(Me.TBIntPoznamka)
        Me.GBSablona.Controls.Add(Me.NUDCelkem1Sniz)
        Me.GBSablona.Controls.Add(Me.NUDCelkem2Sniz)
        Me.GBSablona.Controls.Add(Me.NUDCelkemPlneDPH)
        Me.GBSablona.Controls.Add(Me.NUDCelkem0DPH)
        Me.GBSablona.Controls.Add(Me.NUDCenaZaMj)
        Me.GBSablona.Controls.Add(Me.NUDSkladCleneni)
        Me.GBSablona.Controls.Add(Me.NUDMnozs)
        Me.GBSablona.Controls.Add(Me.NUDMj)
        Me.GBSablona.Controls.Add(Me.NUDNazZas)
        Me.GBSablona.Controls.Add(Me.NUDEan)
        Me.GBSablona.Controls.Add(Me.NUDKodZas)
        Me.GBSablona.Controls.Add(Me.TBDphHigh)
        Me.GBSablona.Controls.Add(Me.TBDph2)
        Me.GBSablona.Controls.Add(Me.TBDph1)
        Me.GBSablona.Controls.Add(Me.TBDph0)
        Me.GBSablona.Controls.Add(Me.NUDDph)
        Me.GBSablona.Controls.Add(Me.NUDCelkemPlneDPHProdej)
        Me.GBSablona.Controls.Add(Me.NUDCelkem2SnizProdej)
        Me.GBSablona.Controls.Add(Me.NUDCelkem1SnizProdej)
        Me.GBSablona.Controls.Add(Me.NUDCelkem0DPHProdej)
        Me.GBSablona.Controls.Add(Me.NUDCenaZaMjProdej)
        Me.GBSablona.Controls.Add(Me.ChBVynechRowBezKodu)
        Me.GBSablona.Controls.Add(Me.Label39)
        Me.GBSablona.Controls.Add(Me.Label30)
        Me.GBSablona.Controls.Add(Me.Label29)
        Me.GBSablona.Controls.Add(Me.Label25)
        Me.GBSablona.Controls.Add(Me.Label23)
        Me.GBSablona.Controls.Add(Me.Label24)
        Me.GBSablona.Controls.Add(Me.Label22)
        Me.GBSablona.Controls.Add(Me.Label21)
        Me.GBSablona.Controls.Add(Me.Label20)
        Me.GBSablona.Controls.Add(Me.Label19)
        Me.GBSablona.Controls.Add(Me.Label26)
        Me.GBSablona.Controls.Add(Me.Label18)
        Me.GBSablona.Controls.Add(Me.Label17)
        Me.GBSablona.Controls.Add(Me.Label27)
        Me.GBSablona.Controls.Add(Me.Label15)
        Me.GBSablona.Controls.Add(Me.Label14)
        Me.GBSablona.Controls.Add(Me.ChBVynechRowBezMn)
        Me.GBSablona.Controls.Add(Me.Label28)
        Me.GBSablona.Controls.Add(Me.Panel1)
        Me.GBSablona.Controls.Add(Me.Ltxt12)
        Me.GBSablona.Controls.Add(Me.Ltxt11)
        Me.GBSablona.Controls.Add(Me.Ltxt10)
        Me.GBSablona.Controls.Add(Me.Ltxt1)
        Me.GBSablona.Controls.Add(Me.Ltxt7)
        Me.GBSablona.Controls.Add(Me.Ltxt5)
        Me.GBSablona.Controls.Add(Me.Ltxt2)
        Me.GBSablona.Controls.Add(Me.Ltxt4)
        Me.GBSablona.Controls.Add(Me.Ltxt3)
        Me.GBSablona.Location = New System.Drawing.Point(3, 167)
        Me.GBSablona.Margin = New System.Windows.Forms.Padding(0)
        Me.GBSablona.Name = "GBSablona"
        Me.GBSablona.Size = New System.Drawing.Size(1441, 209)
        Me.GBSablona.TabIndex = 2
        Me.GBSablona.TabStop = False
        '
        'BSaveSabl
        '
        Me.BSaveSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BSaveSabl.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BSaveSabl.BottomShadow = 4
        Me.BSaveSabl.EndShadow = 4
        Me.BSaveSabl.FlatAppearance.BorderSize = 0
        Me.BSaveSabl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BSaveSabl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BSaveSabl.Location = New System.Drawing.Point(1334, 153)
        Me.BSaveSabl.Name = "BSaveSabl"
        Me.BSaveSabl.NewBorderColor = System.Drawing.Color.Black
        Me.BSaveSabl.NewBorderSize = 1
        Me.BSaveSabl.Radius = 10
        Me.BSaveSabl.Shadow = True
        Me.BSaveSabl.Size = New System.Drawing.Size(101, 38)
        Me.BSaveSabl.StartShadow = 0
        Me.BSaveSabl.TabIndex = 123
        Me.BSaveSabl.Text = "Uložit"
        Me.BSaveSabl.TopShadow = 0
        Me.BSaveSabl.UseVisualStyleBackColor = False
        '
        'BDelSabl
        '
        Me.BDelSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BDelSabl.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BDelSabl.BottomShadow = 4
        Me.BDelSabl.EndShadow = 4
        Me.BDelSabl.FlatAppearance.BorderSize = 0
        Me.BDelSabl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BDelSabl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BDelSabl.Location = New System.Drawing.Point(1334, 109)
        Me.BDelSabl.Name = "BDelSabl"
        Me.BDelSabl.NewBorderColor = System.Drawing.Color.Black
        Me.BDelSabl.NewBorderSize = 1
        Me.BDelSabl.Radius = 10
        Me.BDelSabl.Shadow = True
        Me.BDelSabl.Size = New System.Drawing.Size(101, 38)
        Me.BDelSabl.StartShadow = 0
        Me.BDelSabl.TabIndex = 122
        Me.BDelSabl.Text = "Smazat"
        Me.BDelSabl.TopShadow = 0
        Me.BDelSabl.UseVisualStyleBackColor = False
        '
        'BRenameSabl
        '
        Me.BRenameSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BRenameSabl.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BRenameSabl.BottomShadow = 4
        Me.BRenameSabl.EndShadow = 4
        Me.BRenameSabl.FlatAppearance.BorderSize = 0
        Me.BRenameSabl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BRenameSabl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BRenameSabl.Location = New System.Drawing.Point(1334, 65)
        Me.BRenameSabl.Name = "BRenameSabl"
        Me.BRenameSabl.NewBorderColor = System.Drawing.Color.Black
        Me.BRenameSabl.NewBorderSize = 1
        Me.BRenameSabl.Radius = 10
        Me.BRenameSabl.Shadow = True
        Me.BRenameSabl.Size = New System.Drawing.Size(101, 38)
        Me.BRenameSabl.StartShadow = 0
        Me.BRenameSabl.TabIndex = 121
        Me.BRenameSabl.Text = "Přejmenovat"
        Me.BRenameSabl.TopShadow = 0
        Me.BRenameSabl.UseVisualStyleBackColor = False
        '
        'BKopieSabl
        '
        Me.BKopieSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BKopieSabl.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BKopieSabl.BottomShadow = 4
        Me.BKopieSabl.EndShadow = 4
        Me.BKopieSabl.FlatAppearance.BorderSize = 0
        Me.BKopieSabl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BKopieSabl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BKopieSabl.Location = New System.Drawing.Point(1334, 21)
        Me.BKopieSabl.Name = "BKopieSabl"
        Me.BKopieSabl.NewBorderColor = System.Drawing.Color.Black
        Me.BKopieSabl.NewBorderSize = 1
        Me.BKopieSabl.Radius = 10
        Me.BKopieSabl.Shadow = True
        Me.BKopieSabl.Size = New System.Drawing.Size(101, 38)
        Me.BKopieSabl.StartShadow = 0
        Me.BKopieSabl.TabIndex = 120
        Me.BKopieSabl.Text = "Kopírovat"
        Me.BKopieSabl.TopShadow = 0
        Me.BKopieSabl.UseVisualStyleBackColor = False
        '
        'TBDatum
        '
        Me.TBDatum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBDatum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBDatum.BottomShadow = 2
        Me.TBDatum.EndShadow = 2
        Me.TBDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBDatum.Location = New System.Drawing.Point(972, 180)
        Me.TBDatum.Name = "TBDatum"
        Me.TBDatum.NewBorderColor = System.Drawing.Color.Navy
        Me.TBDatum.Radius = 5
        Me.TBDatum.Shadow = True
        Me.TBDatum.Size = New System.Drawing.Size(106, 23)
        Me.TBDatum.StartShadow = 3
        Me.TBDatum.TabIndex = 119
        Me.TBDatum.TopShadow = 3
        '
        'TBIntPoznamka
        '
        Me.TBIntPoznamka.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBIntPoznamka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBIntPoznamka.BottomShadow = 2
        Me.TBIntPoznamka.EndShadow = 2
        Me.TBIntPoznamka.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBIntPoznamka.Location = New System.Drawing.Point(110, 180)
        Me.TBIntPoznamka.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.TBIntPoznamka.Name = "TBIntPoznamka"
        Me.TBIntPoznamka.NewBorderColor = System.Drawing.Color.Navy
        Me.TBIntPoznamka.Radius = 5
        Me.TBIntPoznamka.Shadow = True
        Me.TBIntPoznamka.Size = New System.Drawing.Size(856, 23)
        Me.TBIntPoznamka.StartShadow = 3
        Me.TBIntPoznamka.TabIndex = 118
        Me.TBIntPoznamka.TopShadow = 3
        '
        'NUDCelkem1Sniz
        '
        Me.NUDCelkem1Sniz.BackColor = System.Drawing.Color.White
        Me.NUDCelkem1Sniz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkem1Sniz.BottomShadow = 0
        Me.NUDCelkem1Sniz.EndShadow = 0
        Me.NUDCelkem1Sniz.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkem1Sniz.Location = New System.Drawing.Point(621, 99)
        Me.NUDCelkem1Sniz.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkem1Sniz.MinValue = 0
        Me.NUDCelkem1Sniz.Name = "NUDCelkem1Sniz"
        Me.NUDCelkem1Sniz.PaddingLeft = 5
        Me.NUDCelkem1Sniz.Radius = 10
        Me.NUDCelkem1Sniz.Shadow = True
        Me.NUDCelkem1Sniz.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkem1Sniz.StartShadow = 2
        Me.NUDCelkem1Sniz.TabIndex = 117
        Me.NUDCelkem1Sniz.TopShadow = 2
        Me.NUDCelkem1Sniz.Value = "0"
        '
        'NUDCelkem2Sniz
        '
        Me.NUDCelkem2Sniz.BackColor = System.Drawing.Color.White
        Me.NUDCelkem2Sniz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkem2Sniz.BottomShadow = 0
        Me.NUDCelkem2Sniz.EndShadow = 0
        Me.NUDCelkem2Sniz.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkem2Sniz.Location = New System.Drawing.Point(621, 125)
        Me.NUDCelkem2Sniz.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkem2Sniz.MinValue = 0
        Me.NUDCelkem2Sniz.Name = "NUDCelkem2Sniz"
        Me.NUDCelkem2Sniz.PaddingLeft = 5
        Me.NUDCelkem2Sniz.Radius = 10
        Me.NUDCelkem2Sniz.Shadow = True
        Me.NUDCelkem2Sniz.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkem2Sniz.StartShadow = 2
        Me.NUDCelkem2Sniz.TabIndex = 116
        Me.NUDCelkem2Sniz.TopShadow = 2
        Me.NUDCelkem2Sniz.Value = "0"
        '
        'NUDCelkemPlneDPH
        '
        Me.NUDCelkemPlneDPH.BackColor = System.Drawing.Color.White
        Me.NUDCelkemPlneDPH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkemPlneDPH.BottomShadow = 0
        Me.NUDCelkemPlneDPH.EndShadow = 0
        Me.NUDCelkemPlneDPH.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkemPlneDPH.Location = New System.Drawing.Point(621, 151)
        Me.NUDCelkemPlneDPH.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkemPlneDPH.MinValue = 0
        Me.NUDCelkemPlneDPH.Name = "NUDCelkemPlneDPH"
        Me.NUDCelkemPlneDPH.PaddingLeft = 5
        Me.NUDCelkemPlneDPH.Radius = 10
        Me.NUDCelkemPlneDPH.Shadow = True
        Me.NUDCelkemPlneDPH.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkemPlneDPH.StartShadow = 2
        Me.NUDCelkemPlneDPH.TabIndex = 115
        Me.NUDCelkemPlneDPH.TopShadow = 2
        Me.NUDCelkemPlneDPH.Value = "0"
        '
        'NUDCelkem0DPH
        '
        Me.NUDCelkem0DPH.BackColor = System.Drawing.Color.White
        Me.NUDCelkem0DPH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkem0DPH.BottomShadow = 0
        Me.NUDCelkem0DPH.EndShadow = 0
        Me.NUDCelkem0DPH.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkem0DPH.Location = New System.Drawing.Point(415, 151)
        Me.NUDCelkem0DPH.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkem0DPH.MinValue = 0
        Me.NUDCelkem0DPH.Name = "NUDCelkem0DPH"
        Me.NUDCelkem0DPH.PaddingLeft = 5
        Me.NUDCelkem0DPH.Radius = 10
        Me.NUDCelkem0DPH.Shadow = True
        Me.NUDCelkem0DPH.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkem0DPH.StartShadow = 2
        Me.NUDCelkem0DPH.TabIndex = 114
        Me.NUDCelkem0DPH.TopShadow = 2
        Me.NUDCelkem0DPH.Value = "0"
        '
        'NUDCenaZaMj
        '
        Me.NUDCenaZaMj.BackColor = System.Drawing.Color.White
        Me.NUDCenaZaMj.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCenaZaMj.BottomShadow = 0
        Me.NUDCenaZaMj.EndShadow = 0
        Me.NUDCenaZaMj.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCenaZaMj.Location = New System.Drawing.Point(415, 125)
        Me.NUDCenaZaMj.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCenaZaMj.MinValue = 0
        Me.NUDCenaZaMj.Name = "NUDCenaZaMj"
        Me.NUDCenaZaMj.PaddingLeft = 5
        Me.NUDCenaZaMj.Radius = 10
        Me.NUDCenaZaMj.Shadow = True
        Me.NUDCenaZaMj.Size = New System.Drawing.Size(60, 26)
        Me.NUDCenaZaMj.StartShadow = 2
        Me.NUDCenaZaMj.TabIndex = 113
        Me.NUDCenaZaMj.TopShadow = 2
        Me.NUDCenaZaMj.Value = "0"
        '
        'NUDSkladCleneni
        '
        Me.NUDSkladCleneni.BackColor = System.Drawing.Color.White
        Me.NUDSkladCleneni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDSkladCleneni.BottomShadow = 0
        Me.NUDSkladCleneni.EndShadow = 0
        Me.NUDSkladCleneni.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDSkladCleneni.Location = New System.Drawing.Point(258, 151)
        Me.NUDSkladCleneni.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDSkladCleneni.MinValue = 0
        Me.NUDSkladCleneni.Name = "NUDSkladCleneni"
        Me.NUDSkladCleneni.PaddingLeft = 5
        Me.NUDSkladCleneni.Radius = 10
        Me.NUDSkladCleneni.Shadow = True
        Me.NUDSkladCleneni.Size = New System.Drawing.Size(60, 26)
        Me.NUDSkladCleneni.StartShadow = 2
        Me.NUDSkladCleneni.TabIndex = 112
        Me.NUDSkladCleneni.TopShadow = 2
        Me.NUDSkladCleneni.Value = "0"
        '
        'NUDMnozs
        '
        Me.NUDMnozs.BackColor = System.Drawing.Color.White
        Me.NUDMnozs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDMnozs.BottomShadow = 0
        Me.NUDMnozs.EndShadow = 0
        Me.NUDMnozs.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDMnozs.Location = New System.Drawing.Point(258, 75)
        Me.NUDMnozs.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDMnozs.MinValue = 0
        Me.NUDMnozs.Name = "NUDMnozs"
        Me.NUDMnozs.PaddingLeft = 5
        Me.NUDMnozs.Radius = 10
        Me.NUDMnozs.Shadow = True
        Me.NUDMnozs.Size = New System.Drawing.Size(60, 26)
        Me.NUDMnozs.StartShadow = 2
        Me.NUDMnozs.TabIndex = 112
        Me.NUDMnozs.TopShadow = 2
        Me.NUDMnozs.Value = "0"
        '
        'NUDMj
        '
        Me.NUDMj.BackColor = System.Drawing.Color.White
        Me.NUDMj.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDMj.BottomShadow = 0
        Me.NUDMj.EndShadow = 0
        Me.NUDMj.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDMj.Location = New System.Drawing.Point(258, 125)
        Me.NUDMj.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDMj.MinValue = 0
        Me.NUDMj.Name = "NUDMj"
        Me.NUDMj.PaddingLeft = 5
        Me.NUDMj.Radius = 10
        Me.NUDMj.Shadow = True
        Me.NUDMj.Size = New System.Drawing.Size(60, 26)
        Me.NUDMj.StartShadow = 2
        Me.NUDMj.TabIndex = 111
        Me.NUDMj.TopShadow = 2
        Me.NUDMj.Value = "0"
        '
        'NUDNazZas
        '
        Me.NUDNazZas.BackColor = System.Drawing.Color.White
        Me.NUDNazZas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDNazZas.BottomShadow = 0
        Me.NUDNazZas.EndShadow = 0
        Me.NUDNazZas.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDNazZas.Location = New System.Drawing.Point(111, 151)
        Me.NUDNazZas.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDNazZas.MinValue = 0
        Me.NUDNazZas.Name = "NUDNazZas"
        Me.NUDNazZas.PaddingLeft = 5
        Me.NUDNazZas.Radius = 10
        Me.NUDNazZas.Shadow = True
        Me.NUDNazZas.Size = New System.Drawing.Size(60, 26)
        Me.NUDNazZas.StartShadow = 2
        Me.NUDNazZas.TabIndex = 110
        Me.NUDNazZas.TopShadow = 2
        Me.NUDNazZas.Value = "0"
        '
        'NUDEan
        '
        Me.NUDEan.BackColor = System.Drawing.Color.White
        Me.NUDEan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDEan.BottomShadow = 0
        Me.NUDEan.EndShadow = 0
        Me.NUDEan.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDEan.Location = New System.Drawing.Point(111, 125)
        Me.NUDEan.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDEan.MinValue = 0
        Me.NUDEan.Name = "NUDEan"
        Me.NUDEan.PaddingLeft = 5
        Me.NUDEan.Radius = 10
        Me.NUDEan.Shadow = True
        Me.NUDEan.Size = New System.Drawing.Size(60, 26)
        Me.NUDEan.StartShadow = 2
        Me.NUDEan.TabIndex = 109
        Me.NUDEan.TopShadow = 2
        Me.NUDEan.Value = "0"
        '
        'NUDKodZas
        '
        Me.NUDKodZas.BackColor = System.Drawing.Color.White
        Me.NUDKodZas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDKodZas.BottomShadow = 0
        Me.NUDKodZas.EndShadow = 0
        Me.NUDKodZas.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDKodZas.Location = New System.Drawing.Point(111, 75)
        Me.NUDKodZas.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDKodZas.MinValue = 0
        Me.NUDKodZas.Name = "NUDKodZas"
        Me.NUDKodZas.PaddingLeft = 5
        Me.NUDKodZas.Radius = 10
        Me.NUDKodZas.Shadow = True
        Me.NUDKodZas.Size = New System.Drawing.Size(60, 26)
        Me.NUDKodZas.StartShadow = 2
        Me.NUDKodZas.TabIndex = 108
        Me.NUDKodZas.TopShadow = 2
        Me.NUDKodZas.Value = "0"
        '
        'TBDphHigh
        '
        Me.TBDphHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBDphHigh.BottomShadow = 2
        Me.TBDphHigh.EndShadow = 2
        Me.TBDphHigh.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBDphHigh.Location = New System.Drawing.Point(810, 130)
        Me.TBDphHigh.Name = "TBDphHigh"
        Me.TBDphHigh.NewBorderColor = System.Drawing.Color.Navy
        Me.TBDphHigh.Radius = 5
        Me.TBDphHigh.Shadow = True
        Me.TBDphHigh.Size = New System.Drawing.Size(60, 23)
        Me.TBDphHigh.StartShadow = 3
        Me.TBDphHigh.TabIndex = 107
        Me.TBDphHigh.TopShadow = 3
        '
        'TBDph2
        '
        Me.TBDph2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBDph2.BottomShadow = 2
        Me.TBDph2.EndShadow = 2
        Me.TBDph2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBDph2.Location = New System.Drawing.Point(810, 105)
        Me.TBDph2.Name = "TBDph2"
        Me.TBDph2.NewBorderColor = System.Drawing.Color.Navy
        Me.TBDph2.Radius = 5
        Me.TBDph2.Shadow = True
        Me.TBDph2.Size = New System.Drawing.Size(60, 23)
        Me.TBDph2.StartShadow = 3
        Me.TBDph2.TabIndex = 106
        Me.TBDph2.TopShadow = 3
        '
        'TBDph1
        '
        Me.TBDph1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBDph1.BottomShadow = 2
        Me.TBDph1.EndShadow = 2
        Me.TBDph1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBDph1.Location = New System.Drawing.Point(810, 80)
        Me.TBDph1.Name = "TBDph1"
        Me.TBDph1.NewBorderColor = System.Drawing.Color.Navy
        Me.TBDph1.Radius = 5
        Me.TBDph1.Shadow = True
        Me.TBDph1.Size = New System.Drawing.Size(60, 23)
        Me.TBDph1.StartShadow = 3
        Me.TBDph1.TabIndex = 105
        Me.TBDph1.TopShadow = 3
        '
        'TBDph0
        '
        Me.TBDph0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBDph0.BottomShadow = 2
        Me.TBDph0.EndShadow = 2
        Me.TBDph0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBDph0.Location = New System.Drawing.Point(810, 55)
        Me.TBDph0.Name = "TBDph0"
        Me.TBDph0.NewBorderColor = System.Drawing.Color.Navy
        Me.TBDph0.Radius = 5
        Me.TBDph0.Shadow = True
        Me.TBDph0.Size = New System.Drawing.Size(60, 23)
        Me.TBDph0.StartShadow = 3
        Me.TBDph0.TabIndex = 104
        Me.TBDph0.TopShadow = 3
        '
        'NUDDph
        '
        Me.NUDDph.BackColor = System.Drawing.Color.White
        Me.NUDDph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDDph.BottomShadow = 0
        Me.NUDDph.EndShadow = 0
        Me.NUDDph.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDDph.Location = New System.Drawing.Point(810, 27)
        Me.NUDDph.MinValue = 0
        Me.NUDDph.Name = "NUDDph"
        Me.NUDDph.PaddingLeft = 5
        Me.NUDDph.Radius = 10
        Me.NUDDph.Shadow = True
        Me.NUDDph.Size = New System.Drawing.Size(60, 26)
        Me.NUDDph.StartShadow = 2
        Me.NUDDph.TabIndex = 103
        Me.NUDDph.TopShadow = 2
        Me.NUDDph.Value = "0"
        '
        'NUDCelkemPlneDPHProdej
        '
        Me.NUDCelkemPlneDPHProdej.BackColor = System.Drawing.Color.White
        Me.NUDCelkemPlneDPHProdej.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkemPlneDPHProdej.BottomShadow = 0
        Me.NUDCelkemPlneDPHProdej.EndShadow = 0
        Me.NUDCelkemPlneDPHProdej.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkemPlneDPHProdej.Location = New System.Drawing.Point(1017, 130)
        Me.NUDCelkemPlneDPHProdej.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkemPlneDPHProdej.MinValue = 0
        Me.NUDCelkemPlneDPHProdej.Name = "NUDCelkemPlneDPHProdej"
        Me.NUDCelkemPlneDPHProdej.PaddingLeft = 5
        Me.NUDCelkemPlneDPHProdej.Radius = 10
        Me.NUDCelkemPlneDPHProdej.Shadow = True
        Me.NUDCelkemPlneDPHProdej.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkemPlneDPHProdej.StartShadow = 2
        Me.NUDCelkemPlneDPHProdej.TabIndex = 102
        Me.NUDCelkemPlneDPHProdej.TopShadow = 2
        Me.NUDCelkemPlneDPHProdej.Value = "0"
        '
        'NUDCelkem2SnizProdej
        '
        Me.NUDCelkem2SnizProdej.BackColor = System.Drawing.Color.White
        Me.NUDCelkem2SnizProdej.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkem2SnizProdej.BottomShadow = 0
        Me.NUDCelkem2SnizProdej.EndShadow = 0
        Me.NUDCelkem2SnizProdej.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkem2SnizProdej.Location = New System.Drawing.Point(1017, 105)
        Me.NUDCelkem2SnizProdej.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkem2SnizProdej.MinValue = 0
        Me.NUDCelkem2SnizProdej.Name = "NUDCelkem2SnizProdej"
        Me.NUDCelkem2SnizProdej.PaddingLeft = 5
        Me.NUDCelkem2SnizProdej.Radius = 10
        Me.NUDCelkem2SnizProdej.Shadow = True
        Me.NUDCelkem2SnizProdej.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkem2SnizProdej.StartShadow = 2
        Me.NUDCelkem2SnizProdej.TabIndex = 101
        Me.NUDCelkem2SnizProdej.TopShadow = 2
        Me.NUDCelkem2SnizProdej.Value = "0"
        '
        'NUDCelkem1SnizProdej
        '
        Me.NUDCelkem1SnizProdej.BackColor = System.Drawing.Color.White
        Me.NUDCelkem1SnizProdej.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkem1SnizProdej.BottomShadow = 0
        Me.NUDCelkem1SnizProdej.EndShadow = 0
        Me.NUDCelkem1SnizProdej.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkem1SnizProdej.Location = New System.Drawing.Point(1017, 80)
        Me.NUDCelkem1SnizProdej.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkem1SnizProdej.MinValue = 0
        Me.NUDCelkem1SnizProdej.Name = "NUDCelkem1SnizProdej"
        Me.NUDCelkem1SnizProdej.PaddingLeft = 5
        Me.NUDCelkem1SnizProdej.Radius = 10
        Me.NUDCelkem1SnizProdej.Shadow = True
        Me.NUDCelkem1SnizProdej.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkem1SnizProdej.StartShadow = 2
        Me.NUDCelkem1SnizProdej.TabIndex = 100
        Me.NUDCelkem1SnizProdej.TopShadow = 2
        Me.NUDCelkem1SnizProdej.Value = "0"
        '
        'NUDCelkem0DPHProdej
        '
        Me.NUDCelkem0DPHProdej.BackColor = System.Drawing.Color.White
        Me.NUDCelkem0DPHProdej.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCelkem0DPHProdej.BottomShadow = 0
        Me.NUDCelkem0DPHProdej.EndShadow = 0
        Me.NUDCelkem0DPHProdej.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCelkem0DPHProdej.Location = New System.Drawing.Point(1017, 55)
        Me.NUDCelkem0DPHProdej.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCelkem0DPHProdej.MinValue = 0
        Me.NUDCelkem0DPHProdej.Name = "NUDCelkem0DPHProdej"
        Me.NUDCelkem0DPHProdej.PaddingLeft = 5
        Me.NUDCelkem0DPHProdej.Radius = 10
        Me.NUDCelkem0DPHProdej.Shadow = True
        Me.NUDCelkem0DPHProdej.Size = New System.Drawing.Size(60, 26)
        Me.NUDCelkem0DPHProdej.StartShadow = 2
        Me.NUDCelkem0DPHProdej.TabIndex = 99
        Me.NUDCelkem0DPHProdej.TopShadow = 2
        Me.NUDCelkem0DPHProdej.Value = "0"
        '
        'NUDCenaZaMjProdej
        '
        Me.NUDCenaZaMjProdej.BackColor = System.Drawing.Color.White
        Me.NUDCenaZaMjProdej.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCenaZaMjProdej.BottomShadow = 0
        Me.NUDCenaZaMjProdej.EndShadow = 0
        Me.NUDCenaZaMjProdej.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCenaZaMjProdej.Location = New System.Drawing.Point(1017, 29)
        Me.NUDCenaZaMjProdej.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.NUDCenaZaMjProdej.MinValue = 0
        Me.NUDCenaZaMjProdej.Name = "NUDCenaZaMjProdej"
        Me.NUDCenaZaMjProdej.PaddingLeft = 5
        Me.NUDCenaZaMjProdej.Radius = 10
        Me.NUDCenaZaMjProdej.Shadow = True
        Me.NUDCenaZaMjProdej.Size = New System.Drawing.Size(60, 26)
        Me.NUDCenaZaMjProdej.StartShadow = 2
        Me.NUDCenaZaMjProdej.TabIndex = 98
        Me.NUDCenaZaMjProdej.TopShadow = 2
        Me.NUDCenaZaMjProdej.Value = "0"
        '
        'ChBVynechRowBezKodu
        '
        Me.ChBVynechRowBezKodu.AutoSize = True
        Me.ChBVynechRowBezKodu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ChBVynechRowBezKodu.Location = New System.Drawing.Point(9, 103)
        Me.ChBVynechRowBezKodu.Name = "ChBVynechRowBezKodu"
        Me.ChBVynechRowBezKodu.Size = New System.Drawing.Size(128, 19)
        Me.ChBVynechRowBezKodu.TabIndex = 93
        Me.ChBVynechRowBezKodu.Text = "Vynechat bez kódu"
        Me.ChBVynechRowBezKodu.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(969, 165)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(109, 13)
        Me.Label39.TabIndex = 85
        Me.Label39.Text = "R-rok,M-měsíc,D-den"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label30.Location = New System.Drawing.Point(872, 12)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(194, 13)
        Me.Label30.TabIndex = 81
        Me.Label30.Text = "Prodejní cena pro založení karet"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label29.Location = New System.Drawing.Point(325, 82)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(287, 13)
        Me.Label29.TabIndex = 18
        Me.Label29.Text = "Cena (při založení karty se použije jako nákupní)"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label25.Location = New System.Drawing.Point(873, 134)
        Me.Label25.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(142, 15)
        Me.Label25.TabIndex = 79
        Me.Label25.Text = "Celkem bez plného DPH"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label23.Location = New System.Drawing.Point(173, 157)
        Me.Label23.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(83, 15)
        Me.Label23.TabIndex = 69
        Me.Label23.Text = "Sklad/Členění"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label24.Location = New System.Drawing.Point(873, 109)
        Me.Label24.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(139, 15)
        Me.Label24.TabIndex = 80
        Me.Label24.Text = "Celkem bez 2 sníž. DPH"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label22.Location = New System.Drawing.Point(723, 134)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(31, 15)
        Me.Label22.TabIndex = 67
        Me.Label22.Text = "plná"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label21.Location = New System.Drawing.Point(723, 109)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 15)
        Me.Label21.TabIndex = 65
        Me.Label21.Text = "2 snížená"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label20.Location = New System.Drawing.Point(723, 84)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 15)
        Me.Label20.TabIndex = 63
        Me.Label20.Text = "1 snížená"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label19.Location = New System.Drawing.Point(723, 59)
        Me.Label19.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 15)
        Me.Label19.TabIndex = 61
        Me.Label19.Text = "nulová"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label26.Location = New System.Drawing.Point(873, 84)
        Me.Label26.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(139, 15)
        Me.Label26.TabIndex = 78
        Me.Label26.Text = "Celkem bez 1 sníž. DPH"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label18.Location = New System.Drawing.Point(723, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(140, 13)
        Me.Label18.TabIndex = 60
        Me.Label18.Text = "Identifikace sazby DPH"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label17.Location = New System.Drawing.Point(723, 33)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 15)
        Me.Label17.TabIndex = 58
        Me.Label17.Text = "DPH"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label27.Location = New System.Drawing.Point(873, 59)
        Me.Label27.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 15)
        Me.Label27.TabIndex = 77
        Me.Label27.Text = "Celkem 0 DPH"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(477, 131)
        Me.Label15.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(139, 15)
        Me.Label15.TabIndex = 57
        Me.Label15.Text = "Celkem bez 2 sníž. DPH"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 184)
        Me.Label14.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(102, 15)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Interní poznámka"
        '
        'ChBVynechRowBezMn
        '
        Me.ChBVynechRowBezMn.AutoSize = True
        Me.ChBVynechRowBezMn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ChBVynechRowBezMn.Location = New System.Drawing.Point(173, 103)
        Me.ChBVynechRowBezMn.Name = "ChBVynechRowBezMn"
        Me.ChBVynechRowBezMn.Size = New System.Drawing.Size(149, 19)
        Me.ChBVynechRowBezMn.TabIndex = 11
        Me.ChBVynechRowBezMn.Text = "Vynechat bez množství"
        Me.ChBVynechRowBezMn.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label28.Location = New System.Drawing.Point(873, 33)
        Me.Label28.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(72, 15)
        Me.Label28.TabIndex = 71
        Me.Label28.Text = "Cena za MJ"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.BAktAdrSkl)
        Me.Panel1.Controls.Add(Me.BZak)
        Me.Panel1.Controls.Add(Me.CBZak)
        Me.Panel1.Controls.Add(Me.BStred)
        Me.Panel1.Controls.Add(Me.CBStred)
        Me.Panel1.Controls.Add(Me.BAdresa)
        Me.Panel1.Controls.Add(Me.CBAdr)
        Me.Panel1.Controls.Add(Me.BSklad)
        Me.Panel1.Controls.Add(Me.CBSklad)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.LOdb)
        Me.Panel1.Location = New System.Drawing.Point(1085, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 182)
        Me.Panel1.TabIndex = 55
        Me.Panel1.TabStop = True
        '
        'BAktAdrSkl
        '
        Me.BAktAdrSkl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BAktAdrSkl.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BAktAdrSkl.BottomShadow = 4
        Me.BAktAdrSkl.EndShadow = 4
        Me.BAktAdrSkl.FlatAppearance.BorderSize = 0
        Me.BAktAdrSkl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BAktAdrSkl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BAktAdrSkl.Location = New System.Drawing.Point(5, 140)
        Me.BAktAdrSkl.Margin = New System.Windows.Forms.Padding(5)
        Me.BAktAdrSkl.Name = "BAktAdrSkl"
        Me.BAktAdrSkl.NewBorderColor = System.Drawing.Color.Black
        Me.BAktAdrSkl.NewBorderSize = 1
        Me.BAktAdrSkl.Radius = 10
        Me.BAktAdrSkl.Shadow = True
        Me.BAktAdrSkl.Size = New System.Drawing.Size(226, 33)
        Me.BAktAdrSkl.StartShadow = 0
        Me.BAktAdrSkl.TabIndex = 26
        Me.BAktAdrSkl.Text = "Aktualizovat ze SW Pohoda"
        Me.BAktAdrSkl.TopShadow = 0
        Me.BAktAdrSkl.UseVisualStyleBackColor = False
        '
        'BZak
        '
        Me.BZak.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BZak.BottomShadow = 4
        Me.BZak.EndShadow = 4
        Me.BZak.FlatAppearance.BorderSize = 0
        Me.BZak.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BZak.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BZak.Location = New System.Drawing.Point(177, 89)
        Me.BZak.Margin = New System.Windows.Forms.Padding(1)
        Me.BZak.Name = "BZak"
        Me.BZak.NewBorderColor = System.Drawing.Color.Black
        Me.BZak.NewBorderSize = 1
        Me.BZak.Radius = 10
        Me.BZak.Shadow = True
        Me.BZak.Size = New System.Drawing.Size(54, 27)
        Me.BZak.StartShadow = 0
        Me.BZak.TabIndex = 25
        Me.BZak.Text = "Detail"
        Me.BZak.TopShadow = 0
        Me.BZak.UseVisualStyleBackColor = False
        '
        'CBZak
        '
        Me.CBZak.BottomShadow = 2
        Me.CBZak.EndShadow = 2
        Me.CBZak.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBZak.FormattingEnabled = True
        Me.CBZak.Location = New System.Drawing.Point(61, 90)
        Me.CBZak.Name = "CBZak"
        Me.CBZak.NewBorderColor = System.Drawing.Color.Navy
        Me.CBZak.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBZak.Radius = 5
        Me.CBZak.Shadow = True
        Me.CBZak.Size = New System.Drawing.Size(112, 24)
        Me.CBZak.StartShadow = 3
        Me.CBZak.TabIndex = 24
        Me.CBZak.TopShadow = 3
        '
        'BStred
        '
        Me.BStred.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BStred.BottomShadow = 4
        Me.BStred.EndShadow = 4
        Me.BStred.FlatAppearance.BorderSize = 0
        Me.BStred.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BStred.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BStred.Location = New System.Drawing.Point(177, 60)
        Me.BStred.Margin = New System.Windows.Forms.Padding(1)
        Me.BStred.Name = "BStred"
        Me.BStred.NewBorderColor = System.Drawing.Color.Black
        Me.BStred.NewBorderSize = 1
        Me.BStred.Radius = 10
        Me.BStred.Shadow = True
        Me.BStred.Size = New System.Drawing.Size(54, 27)
        Me.BStred.StartShadow = 0
        Me.BStred.TabIndex = 23
        Me.BStred.Text = "Detail"
        Me.BStred.TopShadow = 0
        Me.BStred.UseVisualStyleBackColor = False
        '
        'CBStred
        '
        Me.CBStred.BottomShadow = 2
        Me.CBStred.EndShadow = 2
        Me.CBStred.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBStred.FormattingEnabled = True
        Me.CBStred.Location = New System.Drawing.Point(61, 61)
        Me.CBStred.Name = "CBStred"
        Me.CBStred.NewBorderColor = System.Drawing.Color.Navy
        Me.CBStred.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBStred.Radius = 5
        Me.CBStred.Shadow = True
        Me.CBStred.Size = New System.Drawing.Size(112, 24)
        Me.CBStred.StartShadow = 3
        Me.CBStred.TabIndex = 22
        Me.CBStred.TopShadow = 3
        '
        'BAdresa
        '
        Me.BAdresa.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BAdresa.BottomShadow = 4
        Me.BAdresa.EndShadow = 4
        Me.BAdresa.FlatAppearance.BorderSize = 0
        Me.BAdresa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BAdresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BAdresa.Location = New System.Drawing.Point(177, 31)
        Me.BAdresa.Margin = New System.Windows.Forms.Padding(1)
        Me.BAdresa.Name = "BAdresa"
        Me.BAdresa.NewBorderColor = System.Drawing.Color.Black
        Me.BAdresa.NewBorderSize = 1
        Me.BAdresa.Radius = 10
        Me.BAdresa.Shadow = True
        Me.BAdresa.Size = New System.Drawing.Size(54, 27)
        Me.BAdresa.StartShadow = 0
        Me.BAdresa.TabIndex = 21
        Me.BAdresa.Text = "Detail"
        Me.BAdresa.TopShadow = 0
        Me.BAdresa.UseVisualStyleBackColor = False
        '
        'CBAdr
        '
        Me.CBAdr.BottomShadow = 2
        Me.CBAdr.EndShadow = 2
        Me.CBAdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBAdr.FormattingEnabled = True
        Me.CBAdr.Location = New System.Drawing.Point(61, 32)
        Me.CBAdr.Name = "CBAdr"
        Me.CBAdr.NewBorderColor = System.Drawing.Color.Navy
        Me.CBAdr.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBAdr.Radius = 5
        Me.CBAdr.Shadow = True
        Me.CBAdr.Size = New System.Drawing.Size(112, 24)
        Me.CBAdr.StartShadow = 3
        Me.CBAdr.TabIndex = 20
        Me.CBAdr.TopShadow = 3
        '
        'BSklad
        '
        Me.BSklad.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BSklad.BottomShadow = 4
        Me.BSklad.EndShadow = 4
        Me.BSklad.FlatAppearance.BorderSize = 0
        Me.BSklad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BSklad.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BSklad.Location = New System.Drawing.Point(177, 2)
        Me.BSklad.Margin = New System.Windows.Forms.Padding(1)
        Me.BSklad.Name = "BSklad"
        Me.BSklad.NewBorderColor = System.Drawing.Color.Black
        Me.BSklad.NewBorderSize = 1
        Me.BSklad.Radius = 10
        Me.BSklad.Shadow = True
        Me.BSklad.Size = New System.Drawing.Size(54, 27)
        Me.BSklad.StartShadow = 0
        Me.BSklad.TabIndex = 19
        Me.BSklad.Text = "Detail"
        Me.BSklad.TopShadow = 0
        Me.BSklad.UseVisualStyleBackColor = False
        '
        'CBSklad
        '
        Me.CBSklad.BottomShadow = 2
        Me.CBSklad.EndShadow = 2
        Me.CBSklad.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBSklad.FormattingEnabled = True
        Me.CBSklad.Location = New System.Drawing.Point(61, 3)
        Me.CBSklad.Name = "CBSklad"
        Me.CBSklad.NewBorderColor = System.Drawing.Color.Navy
        Me.CBSklad.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBSklad.Radius = 5
        Me.CBSklad.Shadow = True
        Me.CBSklad.Size = New System.Drawing.Size(112, 24)
        Me.CBSklad.StartShadow = 3
        Me.CBSklad.TabIndex = 18
        Me.CBSklad.TopShadow = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(0, 66)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 15)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Středisko"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.Control
        Me.Label10.Location = New System.Drawing.Point(0, 95)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 15)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Zakázka"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.Control
        Me.Label13.Location = New System.Drawing.Point(0, 8)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 15)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Sklad"
        '
        'LOdb
        '
        Me.LOdb.AutoSize = True
        Me.LOdb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LOdb.ForeColor = System.Drawing.SystemColors.Control
        Me.LOdb.Location = New System.Drawing.Point(0, 37)
        Me.LOdb.Margin = New System.Windows.Forms.Padding(0)
        Me.LOdb.Name = "LOdb"
        Me.LOdb.Size = New System.Drawing.Size(45, 15)
        Me.LOdb.TabIndex = 8
        Me.LOdb.Text = "Adresa"
        '
        'Ltxt12
        '
        Me.Ltxt12.AutoSize = True
        Me.Ltxt12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt12.Location = New System.Drawing.Point(477, 157)
        Me.Ltxt12.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt12.Name = "Ltxt12"
        Me.Ltxt12.Size = New System.Drawing.Size(142, 15)
        Me.Ltxt12.TabIndex = 23
        Me.Ltxt12.Text = "Celkem bez plného DPH"
        '
        'Ltxt11
        '
        Me.Ltxt11.AutoSize = True
        Me.Ltxt11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt11.Location = New System.Drawing.Point(477, 105)
        Me.Ltxt11.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt11.Name = "Ltxt11"
        Me.Ltxt11.Size = New System.Drawing.Size(139, 15)
        Me.Ltxt11.TabIndex = 21
        Me.Ltxt11.Text = "Celkem bez 1 sníž. DPH"
        '
        'Ltxt10
        '
        Me.Ltxt10.AutoSize = True
        Me.Ltxt10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt10.Location = New System.Drawing.Point(325, 157)
        Me.Ltxt10.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt10.Name = "Ltxt10"
        Me.Ltxt10.Size = New System.Drawing.Size(88, 15)
        Me.Ltxt10.TabIndex = 19
        Me.Ltxt10.Text = "Celkem 0 DPH"
        '
        'Ltxt1
        '
        Me.Ltxt1.AutoSize = True
        Me.Ltxt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt1.Location = New System.Drawing.Point(6, 81)
        Me.Ltxt1.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt1.Name = "Ltxt1"
        Me.Ltxt1.Size = New System.Drawing.Size(70, 15)
        Me.Ltxt1.TabIndex = 0
        Me.Ltxt1.Text = "Kód zásoby"
        '
        'Ltxt7
        '
        Me.Ltxt7.AutoSize = True
        Me.Ltxt7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt7.Location = New System.Drawing.Point(325, 131)
        Me.Ltxt7.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt7.Name = "Ltxt7"
        Me.Ltxt7.Size = New System.Drawing.Size(72, 15)
        Me.Ltxt7.TabIndex = 0
        Me.Ltxt7.Text = "Cena za MJ"
        '
        'Ltxt5
        '
        Me.Ltxt5.AutoSize = True
        Me.Ltxt5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt5.Location = New System.Drawing.Point(173, 131)
        Me.Ltxt5.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt5.Name = "Ltxt5"
        Me.Ltxt5.Size = New System.Drawing.Size(24, 15)
        Me.Ltxt5.TabIndex = 0
        Me.Ltxt5.Text = "MJ"
        '
        'Ltxt2
        '
        Me.Ltxt2.AutoSize = True
        Me.Ltxt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt2.Location = New System.Drawing.Point(6, 131)
        Me.Ltxt2.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt2.Name = "Ltxt2"
        Me.Ltxt2.Size = New System.Drawing.Size(107, 15)
        Me.Ltxt2.TabIndex = 0
        Me.Ltxt2.Text = "Čárový kód zásoby"
        '
        'Ltxt4
        '
        Me.Ltxt4.AutoSize = True
        Me.Ltxt4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt4.Location = New System.Drawing.Point(173, 81)
        Me.Ltxt4.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt4.Name = "Ltxt4"
        Me.Ltxt4.Size = New System.Drawing.Size(55, 15)
        Me.Ltxt4.TabIndex = 0
        Me.Ltxt4.Text = "Množství"
        '
        'Ltxt3
        '
        Me.Ltxt3.AutoSize = True
        Me.Ltxt3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ltxt3.Location = New System.Drawing.Point(6, 157)
        Me.Ltxt3.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt3.Name = "Ltxt3"
        Me.Ltxt3.Size = New System.Drawing.Size(82, 15)
        Me.Ltxt3.TabIndex = 0
        Me.Ltxt3.Text = "Název zásoby"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(170, 15)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Vyberte/zadejte název šablony"
        '
        'GBHead
        '
        Me.GBHead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBHead.Controls.Add(Me.NUDHeadCol)
        Me.GBHead.Controls.Add(Me.NUDHeadRow)
        Me.GBHead.Controls.Add(Me.Label38)
        Me.GBHead.Controls.Add(Me.ChBHeadCol)
        Me.GBHead.Controls.Add(Me.GBHeadItem)
        Me.GBHead.Controls.Add(Me.LHead)
        Me.GBHead.Controls.Add(Me.Label32)
        Me.GBHead.Controls.Add(Me.ChBHead)
        Me.GBHead.Location = New System.Drawing.Point(3, 55)
        Me.GBHead.Name = "GBHead"
        Me.GBHead.Size = New System.Drawing.Size(1441, 110)
        Me.GBHead.TabIndex = 62
        Me.GBHead.TabStop = False
        Me.GBHead.Text = "Import samostatné hlavičky faktury"
        '
        'NUDHeadCol
        '
        Me.NUDHeadCol.BackColor = System.Drawing.Color.White
        Me.NUDHeadCol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDHeadCol.BottomShadow = 0
        Me.NUDHeadCol.EndShadow = 0
        Me.NUDHeadCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDHeadCol.Location = New System.Drawing.Point(371, 45)
        Me.NUDHeadCol.MinValue = 0
        Me.NUDHeadCol.Name = "NUDHeadCol"
        Me.NUDHeadCol.PaddingLeft = 5
        Me.NUDHeadCol.Radius = 10
        Me.NUDHeadCol.Shadow = True
        Me.NUDHeadCol.Size = New System.Drawing.Size(60, 26)
        Me.NUDHeadCol.StartShadow = 2
        Me.NUDHeadCol.TabIndex = 95
        Me.NUDHeadCol.TopShadow = 2
        Me.NUDHeadCol.Value = "0"
        '
        'NUDHeadRow
        '
        Me.NUDHeadRow.BackColor = System.Drawing.Color.White
        Me.NUDHeadRow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDHeadRow.BottomShadow = 0
        Me.NUDHeadRow.EndShadow = 0
        Me.NUDHeadRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDHeadRow.Location = New System.Drawing.Point(371, 18)
        Me.NUDHeadRow.MinValue = 0
        Me.NUDHeadRow.Name = "NUDHeadRow"
        Me.NUDHeadRow.PaddingLeft = 5
        Me.NUDHeadRow.Radius = 10
        Me.NUDHeadRow.Shadow = True
        Me.NUDHeadRow.Size = New System.Drawing.Size(60, 26)
        Me.NUDHeadRow.StartShadow = 2
        Me.NUDHeadRow.TabIndex = 94
        Me.NUDHeadRow.TopShadow = 2
        Me.NUDHeadRow.Value = "0"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label38.Location = New System.Drawing.Point(212, 51)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(135, 15)
        Me.Label38.TabIndex = 92
        Me.Label38.Text = "Hodnoty jsou ve sloupci"
        '
        'ChBHeadCol
        '
        Me.ChBHeadCol.AutoSize = True
        Me.ChBHeadCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ChBHeadCol.Location = New System.Drawing.Point(6, 49)
        Me.ChBHeadCol.Name = "ChBHeadCol"
        Me.ChBHeadCol.Size = New System.Drawing.Size(165, 19)
        Me.ChBHeadCol.TabIndex = 91
        Me.ChBHeadCol.Text = "hlavička je svisle (xls, csv)"
        Me.ChBHeadCol.UseVisualStyleBackColor = True
        '
        'GBHeadItem
        '
        Me.GBHeadItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBHeadItem.Controls.Add(Me.CBZpusZaokr)
        Me.GBHeadItem.Controls.Add(Me.NUDIco)
        Me.GBHeadItem.Controls.Add(Me.NUDZak)
        Me.GBHeadItem.Controls.Add(Me.NUDDatSplat)
        Me.GBHeadItem.Controls.Add(Me.NUDStr)
        Me.GBHeadItem.Controls.Add(Me.NUDDatDuzp)
        Me.GBHeadItem.Controls.Add(Me.NUDZpuUhr)
        Me.GBHeadItem.Controls.Add(Me.NUDDatVys)
        Me.GBHeadItem.Controls.Add(Me.NUDText)
        Me.GBHeadItem.Controls.Add(Me.NUDVarSym)
        Me.GBHeadItem.Controls.Add(Me.NUDCisFak)
        Me.GBHeadItem.Controls.Add(Me.Label40)
        Me.GBHeadItem.Controls.Add(Me.ChBCisDoklNeimport)
        Me.GBHeadItem.Controls.Add(Me.LVarSym)
        Me.GBHeadItem.Controls.Add(Me.Label34)
        Me.GBHeadItem.Controls.Add(Me.LZpusZaokr)
        Me.GBHeadItem.Controls.Add(Me.LDatSpl)
        Me.GBHeadItem.Controls.Add(Me.LZpuUhr)
        Me.GBHeadItem.Controls.Add(Me.LDatDUZP)
        Me.GBHeadItem.Controls.Add(Me.Label36)
        Me.GBHeadItem.Controls.Add(Me.Ltxt17)
        Me.GBHeadItem.Controls.Add(Me.Ltxt16)
        Me.GBHeadItem.Controls.Add(Me.Label37)
        Me.GBHeadItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GBHeadItem.Location = New System.Drawing.Point(437, 7)
        Me.GBHeadItem.Name = "GBHeadItem"
        Me.GBHeadItem.Size = New System.Drawing.Size(998, 68)
        Me.GBHeadItem.TabIndex = 90
        Me.GBHeadItem.TabStop = False
        Me.GBHeadItem.Text = "Pozice v hlavičce"
        Me.GBHeadItem.Visible = False
        '
        'CBZpusZaokr
        '
        Me.CBZpusZaokr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBZpusZaokr.BottomShadow = 2
        Me.CBZpusZaokr.EndShadow = 2
        Me.CBZpusZaokr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CBZpusZaokr.FormattingEnabled = True
        Me.CBZpusZaokr.Items.AddRange(New Object() {"Doklad nezaokrouhlovat", "Matematicky na koruny", "Matematicky na padesátníky", "Matematicky na desetníky", "Nahoru na koruny", "Nahoru na padesátníky", "Nahoru na desetníky", "Dolů na koruny", "Dolů na padesátníky", "Dolů na desetníky"})
        Me.CBZpusZaokr.Location = New System.Drawing.Point(848, 38)
        Me.CBZpusZaokr.Name = "CBZpusZaokr"
        Me.CBZpusZaokr.NewBorderColor = System.Drawing.Color.Navy
        Me.CBZpusZaokr.NewButtonColor = System.Drawing.Color.CornflowerBlue
        Me.CBZpusZaokr.Radius = 5
        Me.CBZpusZaokr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBZpusZaokr.Shadow = True
        Me.CBZpusZaokr.Size = New System.Drawing.Size(144, 24)
        Me.CBZpusZaokr.StartShadow = 3
        Me.CBZpusZaokr.TabIndex = 118
        Me.CBZpusZaokr.TopShadow = 3
        '
        'NUDIco
        '
        Me.NUDIco.BackColor = System.Drawing.Color.White
        Me.NUDIco.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDIco.BottomShadow = 0
        Me.NUDIco.EndShadow = 0
        Me.NUDIco.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDIco.Location = New System.Drawing.Point(455, 37)
        Me.NUDIco.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDIco.MinValue = 0
        Me.NUDIco.Name = "NUDIco"
        Me.NUDIco.PaddingLeft = 5
        Me.NUDIco.Radius = 10
        Me.NUDIco.Shadow = True
        Me.NUDIco.Size = New System.Drawing.Size(60, 26)
        Me.NUDIco.StartShadow = 2
        Me.NUDIco.TabIndex = 117
        Me.NUDIco.TopShadow = 2
        Me.NUDIco.Value = "0"
        '
        'NUDZak
        '
        Me.NUDZak.BackColor = System.Drawing.Color.White
        Me.NUDZak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDZak.BottomShadow = 0
        Me.NUDZak.EndShadow = 0
        Me.NUDZak.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDZak.Location = New System.Drawing.Point(391, 11)
        Me.NUDZak.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDZak.MinValue = 0
        Me.NUDZak.Name = "NUDZak"
        Me.NUDZak.PaddingLeft = 5
        Me.NUDZak.Radius = 10
        Me.NUDZak.Shadow = True
        Me.NUDZak.Size = New System.Drawing.Size(60, 26)
        Me.NUDZak.StartShadow = 2
        Me.NUDZak.TabIndex = 116
        Me.NUDZak.TopShadow = 2
        Me.NUDZak.Value = "0"
        '
        'NUDDatSplat
        '
        Me.NUDDatSplat.BackColor = System.Drawing.Color.White
        Me.NUDDatSplat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDDatSplat.BottomShadow = 0
        Me.NUDDatSplat.EndShadow = 0
        Me.NUDDatSplat.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDDatSplat.Location = New System.Drawing.Point(771, 11)
        Me.NUDDatSplat.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDDatSplat.MinValue = 0
        Me.NUDDatSplat.Name = "NUDDatSplat"
        Me.NUDDatSplat.PaddingLeft = 5
        Me.NUDDatSplat.Radius = 10
        Me.NUDDatSplat.Shadow = True
        Me.NUDDatSplat.Size = New System.Drawing.Size(60, 26)
        Me.NUDDatSplat.StartShadow = 2
        Me.NUDDatSplat.TabIndex = 115
        Me.NUDDatSplat.TopShadow = 2
        Me.NUDDatSplat.Value = "0"
        '
        'NUDStr
        '
        Me.NUDStr.BackColor = System.Drawing.Color.White
        Me.NUDStr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDStr.BottomShadow = 0
        Me.NUDStr.EndShadow = 0
        Me.NUDStr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDStr.Location = New System.Drawing.Point(391, 37)
        Me.NUDStr.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDStr.MinValue = 0
        Me.NUDStr.Name = "NUDStr"
        Me.NUDStr.PaddingLeft = 5
        Me.NUDStr.Radius = 10
        Me.NUDStr.Shadow = True
        Me.NUDStr.Size = New System.Drawing.Size(60, 26)
        Me.NUDStr.StartShadow = 2
        Me.NUDStr.TabIndex = 114
        Me.NUDStr.TopShadow = 2
        Me.NUDStr.Value = "0"
        '
        'NUDDatDuzp
        '
        Me.NUDDatDuzp.BackColor = System.Drawing.Color.White
        Me.NUDDatDuzp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDDatDuzp.BottomShadow = 0
        Me.NUDDatDuzp.EndShadow = 0
        Me.NUDDatDuzp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDDatDuzp.Location = New System.Drawing.Point(605, 11)
        Me.NUDDatDuzp.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDDatDuzp.MinValue = 0
        Me.NUDDatDuzp.Name = "NUDDatDuzp"
        Me.NUDDatDuzp.PaddingLeft = 5
        Me.NUDDatDuzp.Radius = 10
        Me.NUDDatDuzp.Shadow = True
        Me.NUDDatDuzp.Size = New System.Drawing.Size(60, 26)
        Me.NUDDatDuzp.StartShadow = 2
        Me.NUDDatDuzp.TabIndex = 113
        Me.NUDDatDuzp.TopShadow = 2
        Me.NUDDatDuzp.Value = "0"
        '
        'NUDZpuUhr
        '
        Me.NUDZpuUhr.BackColor = System.Drawing.Color.White
        Me.NUDZpuUhr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDZpuUhr.BottomShadow = 0
        Me.NUDZpuUhr.EndShadow = 0
        Me.NUDZpuUhr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDZpuUhr.Location = New System.Drawing.Point(605, 37)
        Me.NUDZpuUhr.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDZpuUhr.MinValue = 0
        Me.NUDZpuUhr.Name = "NUDZpuUhr"
        Me.NUDZpuUhr.PaddingLeft = 5
        Me.NUDZpuUhr.Radius = 10
        Me.NUDZpuUhr.Shadow = True
        Me.NUDZpuUhr.Size = New System.Drawing.Size(60, 26)
        Me.NUDZpuUhr.StartShadow = 2
        Me.NUDZpuUhr.TabIndex = 94
        Me.NUDZpuUhr.TopShadow = 2
        Me.NUDZpuUhr.Value = "0"
        '
        'NUDDatVys
        '
        Me.NUDDatVys.BackColor = System.Drawing.Color.White
        Me.NUDDatVys.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDDatVys.BottomShadow = 0
        Me.NUDDatVys.EndShadow = 0
        Me.NUDDatVys.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDDatVys.Location = New System.Drawing.Point(267, 11)
        Me.NUDDatVys.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDDatVys.MinValue = 0
        Me.NUDDatVys.Name = "NUDDatVys"
        Me.NUDDatVys.PaddingLeft = 5
        Me.NUDDatVys.Radius = 10
        Me.NUDDatVys.Shadow = True
        Me.NUDDatVys.Size = New System.Drawing.Size(60, 26)
        Me.NUDDatVys.StartShadow = 2
        Me.NUDDatVys.TabIndex = 93
        Me.NUDDatVys.TopShadow = 2
        Me.NUDDatVys.Value = "0"
        '
        'NUDText
        '
        Me.NUDText.BackColor = System.Drawing.Color.White
        Me.NUDText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDText.BottomShadow = 0
        Me.NUDText.EndShadow = 0
        Me.NUDText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDText.Location = New System.Drawing.Point(267, 37)
        Me.NUDText.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDText.MinValue = 0
        Me.NUDText.Name = "NUDText"
        Me.NUDText.PaddingLeft = 5
        Me.NUDText.Radius = 10
        Me.NUDText.Shadow = True
        Me.NUDText.Size = New System.Drawing.Size(60, 26)
        Me.NUDText.StartShadow = 2
        Me.NUDText.TabIndex = 112
        Me.NUDText.TopShadow = 2
        Me.NUDText.Value = "0"
        '
        'NUDVarSym
        '
        Me.NUDVarSym.BackColor = System.Drawing.Color.White
        Me.NUDVarSym.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDVarSym.BottomShadow = 0
        Me.NUDVarSym.EndShadow = 0
        Me.NUDVarSym.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDVarSym.Location = New System.Drawing.Point(771, 37)
        Me.NUDVarSym.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.NUDVarSym.MinValue = 0
        Me.NUDVarSym.Name = "NUDVarSym"
        Me.NUDVarSym.PaddingLeft = 5
        Me.NUDVarSym.Radius = 10
        Me.NUDVarSym.Shadow = True
        Me.NUDVarSym.Size = New System.Drawing.Size(60, 26)
        Me.NUDVarSym.StartShadow = 2
        Me.NUDVarSym.TabIndex = 111
        Me.NUDVarSym.TopShadow = 2
        Me.NUDVarSym.Value = "0"
        '
        'NUDCisFak
        '
        Me.NUDCisFak.BackColor = System.Drawing.Color.White
        Me.NUDCisFak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NUDCisFak.BottomShadow = 0
        Me.NUDCisFak.EndShadow = 0
        Me.NUDCisFak.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.NUDCisFak.Location = New System.Drawing.Point(106, 11)
        Me.NUDCisFak.MinValue = 0
        Me.NUDCisFak.Name = "NUDCisFak"
        Me.NUDCisFak.PaddingLeft = 5
        Me.NUDCisFak.Radius = 10
        Me.NUDCisFak.Shadow = True
        Me.NUDCisFak.Size = New System.Drawing.Size(60, 26)
        Me.NUDCisFak.StartShadow = 2
        Me.NUDCisFak.TabIndex = 110
        Me.NUDCisFak.TopShadow = 2
        Me.NUDCisFak.Value = "0"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(457, 22)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(18, 15)
        Me.Label40.TabIndex = 108
        Me.Label40.Text = "IČ"
        '
        'ChBCisDoklNeimport
        '
        Me.ChBCisDoklNeimport.AutoSize = True
        Me.ChBCisDoklNeimport.Location = New System.Drawing.Point(10, 41)
        Me.ChBCisDoklNeimport.Name = "ChBCisDoklNeimport"
        Me.ChBCisDoklNeimport.Size = New System.Drawing.Size(156, 19)
        Me.ChBCisDoklNeimport.TabIndex = 92
        Me.ChBCisDoklNeimport.Text = "Číslo dokl. neimportovat"
        Me.ChBCisDoklNeimport.UseVisualStyleBackColor = True
        '
        'LVarSym
        '
        Me.LVarSym.AutoSize = True
        Me.LVarSym.Location = New System.Drawing.Point(669, 43)
        Me.LVarSym.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LVarSym.Name = "LVarSym"
        Me.LVarSym.Size = New System.Drawing.Size(100, 15)
        Me.LVarSym.TabIndex = 93
        Me.LVarSym.Text = "Variabilní symbol"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(7, 17)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(81, 15)
        Me.Label34.TabIndex = 90
        Me.Label34.Text = "Číslo dokladu"
        '
        'LZpusZaokr
        '
        Me.LZpusZaokr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LZpusZaokr.AutoSize = True
        Me.LZpusZaokr.Location = New System.Drawing.Point(845, 22)
        Me.LZpusZaokr.Name = "LZpusZaokr"
        Me.LZpusZaokr.Size = New System.Drawing.Size(121, 15)
        Me.LZpusZaokr.TabIndex = 39
        Me.LZpusZaokr.Text = "způsob zaokrouhlení"
        '
        'LDatSpl
        '
        Me.LDatSpl.AutoSize = True
        Me.LDatSpl.Location = New System.Drawing.Point(669, 17)
        Me.LDatSpl.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LDatSpl.Name = "LDatSpl"
        Me.LDatSpl.Size = New System.Drawing.Size(99, 15)
        Me.LDatSpl.TabIndex = 94
        Me.LDatSpl.Text = "Datum splatnosti"
        '
        'LZpuUhr
        '
        Me.LZpuUhr.AutoSize = True
        Me.LZpuUhr.Location = New System.Drawing.Point(519, 43)
        Me.LZpuUhr.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LZpuUhr.Name = "LZpuUhr"
        Me.LZpuUhr.Size = New System.Drawing.Size(88, 15)
        Me.LZpuUhr.TabIndex = 107
        Me.LZpuUhr.Text = "Způsob úhrady"
        '
        'LDatDUZP
        '
        Me.LDatDUZP.AutoSize = True
        Me.LDatDUZP.Location = New System.Drawing.Point(519, 17)
        Me.LDatDUZP.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LDatDUZP.Name = "LDatDUZP"
        Me.LDatDUZP.Size = New System.Drawing.Size(80, 15)
        Me.LDatDUZP.TabIndex = 101
        Me.LDatDUZP.Text = "Datum DUZP"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(170, 43)
        Me.Label36.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(30, 15)
        Me.Label36.TabIndex = 92
        Me.Label36.Text = "Text"
        '
        'Ltxt17
        '
        Me.Ltxt17.AutoSize = True
        Me.Ltxt17.Location = New System.Drawing.Point(331, 43)
        Me.Ltxt17.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt17.Name = "Ltxt17"
        Me.Ltxt17.Size = New System.Drawing.Size(58, 15)
        Me.Ltxt17.TabIndex = 106
        Me.Ltxt17.Text = "Středisko"
        '
        'Ltxt16
        '
        Me.Ltxt16.AutoSize = True
        Me.Ltxt16.Location = New System.Drawing.Point(331, 17)
        Me.Ltxt16.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Ltxt16.Name = "Ltxt16"
        Me.Ltxt16.Size = New System.Drawing.Size(53, 15)
        Me.Ltxt16.TabIndex = 103
        Me.Ltxt16.Text = "Zakázka"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(170, 17)
        Me.Label37.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(95, 15)
        Me.Label37.TabIndex = 91
        Me.Label37.Text = "Datum vystavení"
        '
        'LHead
        '
        Me.LHead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LHead.Location = New System.Drawing.Point(6, 76)
        Me.LHead.Name = "LHead"
        Me.LHead.Size = New System.Drawing.Size(1429, 25)
        Me.LHead.TabIndex = 89
        Me.LHead.Text = "Načtená hlavička CSV"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label32.Location = New System.Drawing.Point(212, 24)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(153, 15)
        Me.Label32.TabIndex = 87
        Me.Label32.Text = "Řádek s údaji hlavičky CSV"
        '
        'ChBHead
        '
        Me.ChBHead.AutoSize = True
        Me.ChBHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ChBHead.Location = New System.Drawing.Point(6, 22)
        Me.ChBHead.Name = "ChBHead"
        Me.ChBHead.Size = New System.Drawing.Size(193, 19)
        Me.ChBHead.TabIndex = 59
        Me.ChBHead.Text = "v souboru samostatná hlavička"
        Me.ChBHead.UseVisualStyleBackColor = True
        '
        'BFirmy
        '
        Me.BFirmy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BFirmy.BackColor = System.Drawing.Color.PowderBlue
        Me.BFirmy.BottomShadow = 4
        Me.BFirmy.EndShadow = 4
        Me.BFirmy.FlatAppearance.BorderSize = 0
        Me.BFirmy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BFirmy.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BFirmy.Location = New System.Drawing.Point(1167, 5)
        Me.BFirmy.Name = "BFirmy"
        Me.BFirmy.NewBorderColor = System.Drawing.Color.Black
        Me.BFirmy.NewBorderSize = 1
        Me.BFirmy.Radius = 10
        Me.BFirmy.Shadow = True
        Me.BFirmy.Size = New System.Drawing.Size(135, 38)
        Me.BFirmy.StartShadow = 0
        Me.BFirmy.TabIndex = 39
        Me.BFirmy.Text = "Více firem"
        Me.BFirmy.TopShadow = 0
        Me.BFirmy.UseVisualStyleBackColor = False
        '
        'BSaveDokl
        '
        Me.BSaveDokl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BSaveDokl.BackColor = System.Drawing.Color.Yellow
        Me.BSaveDokl.BottomShadow = 4
        Me.BSaveDokl.EndShadow = 4
        Me.BSaveDokl.FlatAppearance.BorderSize = 0
        Me.BSaveDokl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BSaveDokl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BSaveDokl.Location = New System.Drawing.Point(1173, 707)
        Me.BSaveDokl.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.BSaveDokl.Name = "BSaveDokl"
        Me.BSaveDokl.NewBorderColor = System.Drawing.Color.Black
        Me.BSaveDokl.NewBorderSize = 1
        Me.BSaveDokl.Radius = 10
        Me.BSaveDokl.Shadow = True
        Me.BSaveDokl.Size = New System.Drawing.Size(135, 38)
        Me.BSaveDokl.StartShadow = 0
        Me.BSaveDokl.TabIndex = 41
        Me.BSaveDokl.Text = "Odeslat doklad"
        Me.BSaveDokl.TopShadow = 0
        Me.BSaveDokl.UseVisualStyleBackColor = False
        '
        'BClose
        '
        Me.BClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BClose.BackColor = System.Drawing.Color.Tomato
        Me.BClose.BottomShadow = 4
        Me.BClose.EndShadow = 4
        Me.BClose.FlatAppearance.BorderSize = 0
        Me.BClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BClose.Image = My.Resources.Resources.konec03
        Me.BClose.Location = New System.Drawing.Point(1314, 707)
        Me.BClose.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.BClose.Name = "BClose"
        Me.BClose.NewBorderColor = System.Drawing.Color.Black
        Me.BClose.NewBorderSize = 1
        Me.BClose.Radius = 10
        Me.BClose.Shadow = True
        Me.BClose.Size = New System.Drawing.Size(135, 38)
        Me.BClose.StartShadow = 0
        Me.BClose.TabIndex = 42
        Me.BClose.Text = "Konec"
        Me.BClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BClose.TopShadow = 0
        Me.BClose.UseVisualStyleBackColor = False
        '
        'BNastav
        '
        Me.BNastav.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BNastav.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BNastav.BottomShadow = 4
        Me.BNastav.EndShadow = 4
        Me.BNastav.FlatAppearance.BorderSize = 0
        Me.BNastav.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BNastav.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BNastav.Image = My.Resources.Resources.kolo04
        Me.BNastav.Location = New System.Drawing.Point(1308, 5)
        Me.BNastav.Name = "BNastav"
        Me.BNastav.NewBorderColor = System.Drawing.Color.Black
        Me.BNastav.NewBorderSize = 1
        Me.BNastav.Radius = 10
        Me.BNastav.Shadow = True
        Me.BNastav.Size = New System.Drawing.Size(135, 38)
        Me.BNastav.StartShadow = 0
        Me.BNastav.TabIndex = 40
        Me.BNastav.Text = "Nastavení"
        Me.BNastav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BNastav.TopShadow = 0
        Me.BNastav.UseVisualStyleBackColor = False
        '
        'Logo
        '
        Me.Logo.Image = My.Resources.Resources.logo_draralio_30x60pix
        Me.Logo.Location = New System.Drawing.Point(11, 12)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(60, 30)
        Me.Logo.TabIndex = 10
        Me.Logo.TabStop = False
        '
        'Hlavni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(1454, 754)
        Me.Controls.Add(Me.BClose)
        Me.Controls.Add(Me.BSaveDokl)
        Me.Controls.Add(Me.BNastav)
        Me.Controls.Add(Me.BFirmy)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GVData)
        Me.Controls.Add(Me.LPolozek)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GBImpSou)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Hlavni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import položkových dokladů v3.5"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GBImpSou.ResumeLayout(False)
        Me.GBImpSou.PerformLayout()
        CType(Me.GVData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUDXmlCisDokl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBZalKarty.ResumeLayout(False)
        Me.GBZalKarty.PerformLayout()
        Me.GBSablona.ResumeLayout(False)
        Me.GBSablona.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GBHead.ResumeLayout(False)
        Me.GBHead.PerformLayout()
        Me.GBHeadItem.ResumeLayout(False)
        Me.GBHeadItem.PerformLayout()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
