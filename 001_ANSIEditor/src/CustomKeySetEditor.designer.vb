Partial Class CustomKeySetEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupPanelF1 = New System.Windows.Forms.Panel()
        Me.groupLabelF1 = New System.Windows.Forms.Label()
        Me.pCharsF1 = New System.Windows.Forms.Panel()
        Me.F1imgF12 = New System.Windows.Forms.PictureBox()
        Me.F1imgF11 = New System.Windows.Forms.PictureBox()
        Me.F1imgF10 = New System.Windows.Forms.PictureBox()
        Me.F1imgF9 = New System.Windows.Forms.PictureBox()
        Me.F1imgF8 = New System.Windows.Forms.PictureBox()
        Me.F1imgF7 = New System.Windows.Forms.PictureBox()
        Me.F1imgF6 = New System.Windows.Forms.PictureBox()
        Me.F1imgF5 = New System.Windows.Forms.PictureBox()
        Me.F1imgF4 = New System.Windows.Forms.PictureBox()
        Me.F1imgF3 = New System.Windows.Forms.PictureBox()
        Me.F1imgF2 = New System.Windows.Forms.PictureBox()
        Me.F1imgF1 = New System.Windows.Forms.PictureBox()
        Me.F1lblF12 = New System.Windows.Forms.Label()
        Me.F1lblF11 = New System.Windows.Forms.Label()
        Me.F1lblF10 = New System.Windows.Forms.Label()
        Me.F1lblF9 = New System.Windows.Forms.Label()
        Me.F1lblF8 = New System.Windows.Forms.Label()
        Me.F1lblF7 = New System.Windows.Forms.Label()
        Me.F1lblF6 = New System.Windows.Forms.Label()
        Me.F1lblF5 = New System.Windows.Forms.Label()
        Me.F1lblF4 = New System.Windows.Forms.Label()
        Me.F1lblF3 = New System.Windows.Forms.Label()
        Me.F1lblF2 = New System.Windows.Forms.Label()
        Me.F1lblF1 = New System.Windows.Forms.Label()
        Me.GroupPanelF2 = New System.Windows.Forms.Panel()
        Me.groupLabelF2 = New System.Windows.Forms.Label()
        Me.pCharsF2 = New System.Windows.Forms.Panel()
        Me.F2imgF12 = New System.Windows.Forms.PictureBox()
        Me.F2imgF11 = New System.Windows.Forms.PictureBox()
        Me.F2imgF10 = New System.Windows.Forms.PictureBox()
        Me.F2imgF9 = New System.Windows.Forms.PictureBox()
        Me.F2imgF8 = New System.Windows.Forms.PictureBox()
        Me.F2imgF7 = New System.Windows.Forms.PictureBox()
        Me.F2imgF6 = New System.Windows.Forms.PictureBox()
        Me.F2imgF5 = New System.Windows.Forms.PictureBox()
        Me.F2imgF4 = New System.Windows.Forms.PictureBox()
        Me.F2imgF3 = New System.Windows.Forms.PictureBox()
        Me.F2imgF2 = New System.Windows.Forms.PictureBox()
        Me.F2imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupPanelF3 = New System.Windows.Forms.Panel()
        Me.groupLabelF3 = New System.Windows.Forms.Label()
        Me.pCharsF3 = New System.Windows.Forms.Panel()
        Me.F3imgF12 = New System.Windows.Forms.PictureBox()
        Me.F3imgF11 = New System.Windows.Forms.PictureBox()
        Me.F3imgF10 = New System.Windows.Forms.PictureBox()
        Me.F3imgF9 = New System.Windows.Forms.PictureBox()
        Me.F3imgF8 = New System.Windows.Forms.PictureBox()
        Me.F3imgF7 = New System.Windows.Forms.PictureBox()
        Me.F3imgF6 = New System.Windows.Forms.PictureBox()
        Me.F3imgF5 = New System.Windows.Forms.PictureBox()
        Me.F3imgF4 = New System.Windows.Forms.PictureBox()
        Me.F3imgF3 = New System.Windows.Forms.PictureBox()
        Me.F3imgF2 = New System.Windows.Forms.PictureBox()
        Me.F3imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupPanelF4 = New System.Windows.Forms.Panel()
        Me.groupLabelF4 = New System.Windows.Forms.Label()
        Me.pCharsF4 = New System.Windows.Forms.Panel()
        Me.F4imgF12 = New System.Windows.Forms.PictureBox()
        Me.F4imgF11 = New System.Windows.Forms.PictureBox()
        Me.F4imgF10 = New System.Windows.Forms.PictureBox()
        Me.F4imgF9 = New System.Windows.Forms.PictureBox()
        Me.F4imgF8 = New System.Windows.Forms.PictureBox()
        Me.F4imgF7 = New System.Windows.Forms.PictureBox()
        Me.F4imgF6 = New System.Windows.Forms.PictureBox()
        Me.F4imgF5 = New System.Windows.Forms.PictureBox()
        Me.F4imgF4 = New System.Windows.Forms.PictureBox()
        Me.F4imgF3 = New System.Windows.Forms.PictureBox()
        Me.F4imgF2 = New System.Windows.Forms.PictureBox()
        Me.F4imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.GroupPanelF5 = New System.Windows.Forms.Panel()
        Me.groupLabelF5 = New System.Windows.Forms.Label()
        Me.pCharsF5 = New System.Windows.Forms.Panel()
        Me.F5imgF12 = New System.Windows.Forms.PictureBox()
        Me.F5imgF11 = New System.Windows.Forms.PictureBox()
        Me.F5imgF10 = New System.Windows.Forms.PictureBox()
        Me.F5imgF9 = New System.Windows.Forms.PictureBox()
        Me.F5imgF8 = New System.Windows.Forms.PictureBox()
        Me.F5imgF7 = New System.Windows.Forms.PictureBox()
        Me.F5imgF6 = New System.Windows.Forms.PictureBox()
        Me.F5imgF5 = New System.Windows.Forms.PictureBox()
        Me.F5imgF4 = New System.Windows.Forms.PictureBox()
        Me.F5imgF3 = New System.Windows.Forms.PictureBox()
        Me.F5imgF2 = New System.Windows.Forms.PictureBox()
        Me.F5imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.ToolTipTextF1 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF2 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF3 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF4 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF5 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF10 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF9 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF8 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF7 = New TorvoNor.LabeledTextBox()
        Me.ToolTipTextF6 = New TorvoNor.LabeledTextBox()
        Me.GroupPanelF10 = New System.Windows.Forms.Panel()
        Me.groupLabelF10 = New System.Windows.Forms.Label()
        Me.pCharsF10 = New System.Windows.Forms.Panel()
        Me.F10imgF12 = New System.Windows.Forms.PictureBox()
        Me.F10imgF11 = New System.Windows.Forms.PictureBox()
        Me.F10imgF10 = New System.Windows.Forms.PictureBox()
        Me.F10imgF9 = New System.Windows.Forms.PictureBox()
        Me.F10imgF8 = New System.Windows.Forms.PictureBox()
        Me.F10imgF7 = New System.Windows.Forms.PictureBox()
        Me.F10imgF6 = New System.Windows.Forms.PictureBox()
        Me.F10imgF5 = New System.Windows.Forms.PictureBox()
        Me.F10imgF4 = New System.Windows.Forms.PictureBox()
        Me.F10imgF3 = New System.Windows.Forms.PictureBox()
        Me.F10imgF2 = New System.Windows.Forms.PictureBox()
        Me.F10imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.GroupPanelF9 = New System.Windows.Forms.Panel()
        Me.groupLabelF9 = New System.Windows.Forms.Label()
        Me.pCharsF9 = New System.Windows.Forms.Panel()
        Me.F9imgF12 = New System.Windows.Forms.PictureBox()
        Me.F9imgF11 = New System.Windows.Forms.PictureBox()
        Me.F9imgF10 = New System.Windows.Forms.PictureBox()
        Me.F9imgF9 = New System.Windows.Forms.PictureBox()
        Me.F9imgF8 = New System.Windows.Forms.PictureBox()
        Me.F9imgF7 = New System.Windows.Forms.PictureBox()
        Me.F9imgF6 = New System.Windows.Forms.PictureBox()
        Me.F9imgF5 = New System.Windows.Forms.PictureBox()
        Me.F9imgF4 = New System.Windows.Forms.PictureBox()
        Me.F9imgF3 = New System.Windows.Forms.PictureBox()
        Me.F9imgF2 = New System.Windows.Forms.PictureBox()
        Me.F9imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.GroupPanelF8 = New System.Windows.Forms.Panel()
        Me.groupLabelF8 = New System.Windows.Forms.Label()
        Me.pCharsF8 = New System.Windows.Forms.Panel()
        Me.F8imgF12 = New System.Windows.Forms.PictureBox()
        Me.F8imgF11 = New System.Windows.Forms.PictureBox()
        Me.F8imgF10 = New System.Windows.Forms.PictureBox()
        Me.F8imgF9 = New System.Windows.Forms.PictureBox()
        Me.F8imgF8 = New System.Windows.Forms.PictureBox()
        Me.F8imgF7 = New System.Windows.Forms.PictureBox()
        Me.F8imgF6 = New System.Windows.Forms.PictureBox()
        Me.F8imgF5 = New System.Windows.Forms.PictureBox()
        Me.F8imgF4 = New System.Windows.Forms.PictureBox()
        Me.F8imgF3 = New System.Windows.Forms.PictureBox()
        Me.F8imgF2 = New System.Windows.Forms.PictureBox()
        Me.F8imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.GroupPanelF7 = New System.Windows.Forms.Panel()
        Me.groupLabelF7 = New System.Windows.Forms.Label()
        Me.pCharsF7 = New System.Windows.Forms.Panel()
        Me.F7imgF12 = New System.Windows.Forms.PictureBox()
        Me.F7imgF11 = New System.Windows.Forms.PictureBox()
        Me.F7imgF10 = New System.Windows.Forms.PictureBox()
        Me.F7imgF9 = New System.Windows.Forms.PictureBox()
        Me.F7imgF8 = New System.Windows.Forms.PictureBox()
        Me.F7imgF7 = New System.Windows.Forms.PictureBox()
        Me.F7imgF6 = New System.Windows.Forms.PictureBox()
        Me.F7imgF5 = New System.Windows.Forms.PictureBox()
        Me.F7imgF4 = New System.Windows.Forms.PictureBox()
        Me.F7imgF3 = New System.Windows.Forms.PictureBox()
        Me.F7imgF2 = New System.Windows.Forms.PictureBox()
        Me.F7imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.GroupPanelF6 = New System.Windows.Forms.Panel()
        Me.groupLabelF6 = New System.Windows.Forms.Label()
        Me.pCharsF6 = New System.Windows.Forms.Panel()
        Me.F6imgF12 = New System.Windows.Forms.PictureBox()
        Me.F6imgF11 = New System.Windows.Forms.PictureBox()
        Me.F6imgF10 = New System.Windows.Forms.PictureBox()
        Me.F6imgF9 = New System.Windows.Forms.PictureBox()
        Me.F6imgF8 = New System.Windows.Forms.PictureBox()
        Me.F6imgF7 = New System.Windows.Forms.PictureBox()
        Me.F6imgF6 = New System.Windows.Forms.PictureBox()
        Me.F6imgF5 = New System.Windows.Forms.PictureBox()
        Me.F6imgF4 = New System.Windows.Forms.PictureBox()
        Me.F6imgF3 = New System.Windows.Forms.PictureBox()
        Me.F6imgF2 = New System.Windows.Forms.PictureBox()
        Me.F6imgF1 = New System.Windows.Forms.PictureBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.btnImport = New TorvoNor.SpecialButton()
        Me.btnExport = New TorvoNor.SpecialButton()
        Me.btnEndFontEdit = New TorvoNor.SpecialButton()
        Me.btnSaveFntFile = New TorvoNor.SpecialButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSetDefault = New TorvoNor.SpecialButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtLabel = New TorvoNor.LabeledTextBox()
        Me.GroupPanelF1.SuspendLayout()
        Me.pCharsF1.SuspendLayout()
        CType(Me.F1imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF2.SuspendLayout()
        Me.pCharsF2.SuspendLayout()
        CType(Me.F2imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF3.SuspendLayout()
        Me.pCharsF3.SuspendLayout()
        CType(Me.F3imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F3imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF4.SuspendLayout()
        Me.pCharsF4.SuspendLayout()
        CType(Me.F4imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F4imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF5.SuspendLayout()
        Me.pCharsF5.SuspendLayout()
        CType(Me.F5imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F5imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF10.SuspendLayout()
        Me.pCharsF10.SuspendLayout()
        CType(Me.F10imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F10imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF9.SuspendLayout()
        Me.pCharsF9.SuspendLayout()
        CType(Me.F9imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F9imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF8.SuspendLayout()
        Me.pCharsF8.SuspendLayout()
        CType(Me.F8imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F8imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF7.SuspendLayout()
        Me.pCharsF7.SuspendLayout()
        CType(Me.F7imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F7imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanelF6.SuspendLayout()
        Me.pCharsF6.SuspendLayout()
        CType(Me.F6imgF12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F6imgF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupPanelF1
        '
        Me.GroupPanelF1.Controls.Add(Me.groupLabelF1)
        Me.GroupPanelF1.Controls.Add(Me.pCharsF1)
        Me.GroupPanelF1.Location = New System.Drawing.Point(1, 10)
        Me.GroupPanelF1.Name = "GroupPanelF1"
        Me.GroupPanelF1.Size = New System.Drawing.Size(310, 60)
        Me.GroupPanelF1.TabIndex = 0
        '
        'groupLabelF1
        '
        Me.groupLabelF1.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupLabelF1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLabelF1.Location = New System.Drawing.Point(0, 0)
        Me.groupLabelF1.Name = "groupLabelF1"
        Me.groupLabelF1.Size = New System.Drawing.Size(39, 60)
        Me.groupLabelF1.TabIndex = 14
        Me.groupLabelF1.Text = "F1"
        Me.groupLabelF1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pCharsF1
        '
        Me.pCharsF1.BackColor = System.Drawing.Color.Transparent
        Me.pCharsF1.Controls.Add(Me.F1imgF12)
        Me.pCharsF1.Controls.Add(Me.F1imgF11)
        Me.pCharsF1.Controls.Add(Me.F1imgF10)
        Me.pCharsF1.Controls.Add(Me.F1imgF9)
        Me.pCharsF1.Controls.Add(Me.F1imgF8)
        Me.pCharsF1.Controls.Add(Me.F1imgF7)
        Me.pCharsF1.Controls.Add(Me.F1imgF6)
        Me.pCharsF1.Controls.Add(Me.F1imgF5)
        Me.pCharsF1.Controls.Add(Me.F1imgF4)
        Me.pCharsF1.Controls.Add(Me.F1imgF3)
        Me.pCharsF1.Controls.Add(Me.F1imgF2)
        Me.pCharsF1.Controls.Add(Me.F1imgF1)
        Me.pCharsF1.Controls.Add(Me.F1lblF12)
        Me.pCharsF1.Controls.Add(Me.F1lblF11)
        Me.pCharsF1.Controls.Add(Me.F1lblF10)
        Me.pCharsF1.Controls.Add(Me.F1lblF9)
        Me.pCharsF1.Controls.Add(Me.F1lblF8)
        Me.pCharsF1.Controls.Add(Me.F1lblF7)
        Me.pCharsF1.Controls.Add(Me.F1lblF6)
        Me.pCharsF1.Controls.Add(Me.F1lblF5)
        Me.pCharsF1.Controls.Add(Me.F1lblF4)
        Me.pCharsF1.Controls.Add(Me.F1lblF3)
        Me.pCharsF1.Controls.Add(Me.F1lblF2)
        Me.pCharsF1.Controls.Add(Me.F1lblF1)
        Me.pCharsF1.Location = New System.Drawing.Point(54, 3)
        Me.pCharsF1.Name = "pCharsF1"
        Me.pCharsF1.Size = New System.Drawing.Size(250, 54)
        Me.pCharsF1.TabIndex = 13
        '
        'F1imgF12
        '
        Me.F1imgF12.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF12.Location = New System.Drawing.Point(223, 22)
        Me.F1imgF12.Name = "F1imgF12"
        Me.F1imgF12.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF12.TabIndex = 24
        Me.F1imgF12.TabStop = False
        '
        'F1imgF11
        '
        Me.F1imgF11.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF11.Location = New System.Drawing.Point(203, 22)
        Me.F1imgF11.Name = "F1imgF11"
        Me.F1imgF11.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF11.TabIndex = 23
        Me.F1imgF11.TabStop = False
        '
        'F1imgF10
        '
        Me.F1imgF10.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF10.Location = New System.Drawing.Point(183, 22)
        Me.F1imgF10.Name = "F1imgF10"
        Me.F1imgF10.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF10.TabIndex = 22
        Me.F1imgF10.TabStop = False
        '
        'F1imgF9
        '
        Me.F1imgF9.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF9.Location = New System.Drawing.Point(163, 22)
        Me.F1imgF9.Name = "F1imgF9"
        Me.F1imgF9.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF9.TabIndex = 21
        Me.F1imgF9.TabStop = False
        '
        'F1imgF8
        '
        Me.F1imgF8.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF8.Location = New System.Drawing.Point(143, 22)
        Me.F1imgF8.Name = "F1imgF8"
        Me.F1imgF8.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF8.TabIndex = 20
        Me.F1imgF8.TabStop = False
        '
        'F1imgF7
        '
        Me.F1imgF7.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF7.Location = New System.Drawing.Point(123, 22)
        Me.F1imgF7.Name = "F1imgF7"
        Me.F1imgF7.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF7.TabIndex = 19
        Me.F1imgF7.TabStop = False
        '
        'F1imgF6
        '
        Me.F1imgF6.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF6.Location = New System.Drawing.Point(103, 22)
        Me.F1imgF6.Name = "F1imgF6"
        Me.F1imgF6.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF6.TabIndex = 18
        Me.F1imgF6.TabStop = False
        '
        'F1imgF5
        '
        Me.F1imgF5.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF5.Location = New System.Drawing.Point(83, 22)
        Me.F1imgF5.Name = "F1imgF5"
        Me.F1imgF5.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF5.TabIndex = 17
        Me.F1imgF5.TabStop = False
        '
        'F1imgF4
        '
        Me.F1imgF4.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF4.Location = New System.Drawing.Point(63, 22)
        Me.F1imgF4.Name = "F1imgF4"
        Me.F1imgF4.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF4.TabIndex = 16
        Me.F1imgF4.TabStop = False
        '
        'F1imgF3
        '
        Me.F1imgF3.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF3.Location = New System.Drawing.Point(43, 22)
        Me.F1imgF3.Name = "F1imgF3"
        Me.F1imgF3.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF3.TabIndex = 15
        Me.F1imgF3.TabStop = False
        '
        'F1imgF2
        '
        Me.F1imgF2.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF2.Location = New System.Drawing.Point(23, 22)
        Me.F1imgF2.Name = "F1imgF2"
        Me.F1imgF2.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF2.TabIndex = 14
        Me.F1imgF2.TabStop = False
        '
        'F1imgF1
        '
        Me.F1imgF1.BackColor = System.Drawing.Color.Transparent
        Me.F1imgF1.Location = New System.Drawing.Point(3, 22)
        Me.F1imgF1.Name = "F1imgF1"
        Me.F1imgF1.Size = New System.Drawing.Size(16, 25)
        Me.F1imgF1.TabIndex = 13
        Me.F1imgF1.TabStop = False
        '
        'F1lblF12
        '
        Me.F1lblF12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF12.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF12.Location = New System.Drawing.Point(223, 3)
        Me.F1lblF12.Name = "F1lblF12"
        Me.F1lblF12.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF12.TabIndex = 12
        Me.F1lblF12.Text = "12"
        Me.F1lblF12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF12.UseCompatibleTextRendering = True
        Me.F1lblF12.UseMnemonic = False
        '
        'F1lblF11
        '
        Me.F1lblF11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF11.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF11.Location = New System.Drawing.Point(203, 3)
        Me.F1lblF11.Name = "F1lblF11"
        Me.F1lblF11.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF11.TabIndex = 11
        Me.F1lblF11.Text = "11"
        Me.F1lblF11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF11.UseCompatibleTextRendering = True
        Me.F1lblF11.UseMnemonic = False
        '
        'F1lblF10
        '
        Me.F1lblF10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF10.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF10.Location = New System.Drawing.Point(183, 3)
        Me.F1lblF10.Name = "F1lblF10"
        Me.F1lblF10.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF10.TabIndex = 10
        Me.F1lblF10.Text = "10"
        Me.F1lblF10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF10.UseCompatibleTextRendering = True
        Me.F1lblF10.UseMnemonic = False
        '
        'F1lblF9
        '
        Me.F1lblF9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF9.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF9.Location = New System.Drawing.Point(163, 3)
        Me.F1lblF9.Name = "F1lblF9"
        Me.F1lblF9.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF9.TabIndex = 9
        Me.F1lblF9.Text = "9"
        Me.F1lblF9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF9.UseCompatibleTextRendering = True
        Me.F1lblF9.UseMnemonic = False
        '
        'F1lblF8
        '
        Me.F1lblF8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF8.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF8.Location = New System.Drawing.Point(143, 3)
        Me.F1lblF8.Name = "F1lblF8"
        Me.F1lblF8.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF8.TabIndex = 8
        Me.F1lblF8.Text = "8"
        Me.F1lblF8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF8.UseCompatibleTextRendering = True
        Me.F1lblF8.UseMnemonic = False
        '
        'F1lblF7
        '
        Me.F1lblF7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF7.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF7.Location = New System.Drawing.Point(123, 3)
        Me.F1lblF7.Name = "F1lblF7"
        Me.F1lblF7.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF7.TabIndex = 7
        Me.F1lblF7.Text = "7"
        Me.F1lblF7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF7.UseCompatibleTextRendering = True
        Me.F1lblF7.UseMnemonic = False
        '
        'F1lblF6
        '
        Me.F1lblF6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF6.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF6.Location = New System.Drawing.Point(103, 3)
        Me.F1lblF6.Name = "F1lblF6"
        Me.F1lblF6.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF6.TabIndex = 6
        Me.F1lblF6.Text = "6"
        Me.F1lblF6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF6.UseCompatibleTextRendering = True
        Me.F1lblF6.UseMnemonic = False
        '
        'F1lblF5
        '
        Me.F1lblF5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF5.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF5.Location = New System.Drawing.Point(83, 3)
        Me.F1lblF5.Name = "F1lblF5"
        Me.F1lblF5.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF5.TabIndex = 5
        Me.F1lblF5.Text = "5"
        Me.F1lblF5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF5.UseCompatibleTextRendering = True
        Me.F1lblF5.UseMnemonic = False
        '
        'F1lblF4
        '
        Me.F1lblF4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF4.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF4.Location = New System.Drawing.Point(63, 3)
        Me.F1lblF4.Name = "F1lblF4"
        Me.F1lblF4.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF4.TabIndex = 4
        Me.F1lblF4.Text = "4"
        Me.F1lblF4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF4.UseCompatibleTextRendering = True
        Me.F1lblF4.UseMnemonic = False
        '
        'F1lblF3
        '
        Me.F1lblF3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF3.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF3.Location = New System.Drawing.Point(43, 3)
        Me.F1lblF3.Name = "F1lblF3"
        Me.F1lblF3.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF3.TabIndex = 3
        Me.F1lblF3.Text = "3"
        Me.F1lblF3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF3.UseCompatibleTextRendering = True
        Me.F1lblF3.UseMnemonic = False
        '
        'F1lblF2
        '
        Me.F1lblF2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF2.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF2.Location = New System.Drawing.Point(23, 3)
        Me.F1lblF2.Name = "F1lblF2"
        Me.F1lblF2.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF2.TabIndex = 2
        Me.F1lblF2.Text = "2"
        Me.F1lblF2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF2.UseCompatibleTextRendering = True
        Me.F1lblF2.UseMnemonic = False
        '
        'F1lblF1
        '
        Me.F1lblF1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1lblF1.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.F1lblF1.Location = New System.Drawing.Point(3, 3)
        Me.F1lblF1.Name = "F1lblF1"
        Me.F1lblF1.Size = New System.Drawing.Size(20, 20)
        Me.F1lblF1.TabIndex = 0
        Me.F1lblF1.Text = "F1"
        Me.F1lblF1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F1lblF1.UseCompatibleTextRendering = True
        Me.F1lblF1.UseMnemonic = False
        '
        'GroupPanelF2
        '
        Me.GroupPanelF2.Controls.Add(Me.groupLabelF2)
        Me.GroupPanelF2.Controls.Add(Me.pCharsF2)
        Me.GroupPanelF2.Location = New System.Drawing.Point(1, 95)
        Me.GroupPanelF2.Name = "GroupPanelF2"
        Me.GroupPanelF2.Size = New System.Drawing.Size(310, 60)
        Me.GroupPanelF2.TabIndex = 15
        '
        'groupLabelF2
        '
        Me.groupLabelF2.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupLabelF2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLabelF2.Location = New System.Drawing.Point(0, 0)
        Me.groupLabelF2.Name = "groupLabelF2"
        Me.groupLabelF2.Size = New System.Drawing.Size(39, 60)
        Me.groupLabelF2.TabIndex = 14
        Me.groupLabelF2.Text = "F2"
        Me.groupLabelF2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pCharsF2
        '
        Me.pCharsF2.BackColor = System.Drawing.Color.Transparent
        Me.pCharsF2.Controls.Add(Me.F2imgF12)
        Me.pCharsF2.Controls.Add(Me.F2imgF11)
        Me.pCharsF2.Controls.Add(Me.F2imgF10)
        Me.pCharsF2.Controls.Add(Me.F2imgF9)
        Me.pCharsF2.Controls.Add(Me.F2imgF8)
        Me.pCharsF2.Controls.Add(Me.F2imgF7)
        Me.pCharsF2.Controls.Add(Me.F2imgF6)
        Me.pCharsF2.Controls.Add(Me.F2imgF5)
        Me.pCharsF2.Controls.Add(Me.F2imgF4)
        Me.pCharsF2.Controls.Add(Me.F2imgF3)
        Me.pCharsF2.Controls.Add(Me.F2imgF2)
        Me.pCharsF2.Controls.Add(Me.F2imgF1)
        Me.pCharsF2.Controls.Add(Me.Label2)
        Me.pCharsF2.Controls.Add(Me.Label3)
        Me.pCharsF2.Controls.Add(Me.Label4)
        Me.pCharsF2.Controls.Add(Me.Label5)
        Me.pCharsF2.Controls.Add(Me.Label6)
        Me.pCharsF2.Controls.Add(Me.Label7)
        Me.pCharsF2.Controls.Add(Me.Label8)
        Me.pCharsF2.Controls.Add(Me.Label9)
        Me.pCharsF2.Controls.Add(Me.Label10)
        Me.pCharsF2.Controls.Add(Me.Label11)
        Me.pCharsF2.Controls.Add(Me.Label12)
        Me.pCharsF2.Controls.Add(Me.Label13)
        Me.pCharsF2.Location = New System.Drawing.Point(54, 3)
        Me.pCharsF2.Name = "pCharsF2"
        Me.pCharsF2.Size = New System.Drawing.Size(250, 54)
        Me.pCharsF2.TabIndex = 13
        '
        'F2imgF12
        '
        Me.F2imgF12.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF12.Location = New System.Drawing.Point(223, 22)
        Me.F2imgF12.Name = "F2imgF12"
        Me.F2imgF12.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF12.TabIndex = 24
        Me.F2imgF12.TabStop = False
        '
        'F2imgF11
        '
        Me.F2imgF11.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF11.Location = New System.Drawing.Point(203, 22)
        Me.F2imgF11.Name = "F2imgF11"
        Me.F2imgF11.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF11.TabIndex = 23
        Me.F2imgF11.TabStop = False
        '
        'F2imgF10
        '
        Me.F2imgF10.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF10.Location = New System.Drawing.Point(183, 22)
        Me.F2imgF10.Name = "F2imgF10"
        Me.F2imgF10.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF10.TabIndex = 22
        Me.F2imgF10.TabStop = False
        '
        'F2imgF9
        '
        Me.F2imgF9.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF9.Location = New System.Drawing.Point(163, 22)
        Me.F2imgF9.Name = "F2imgF9"
        Me.F2imgF9.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF9.TabIndex = 21
        Me.F2imgF9.TabStop = False
        '
        'F2imgF8
        '
        Me.F2imgF8.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF8.Location = New System.Drawing.Point(143, 22)
        Me.F2imgF8.Name = "F2imgF8"
        Me.F2imgF8.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF8.TabIndex = 20
        Me.F2imgF8.TabStop = False
        '
        'F2imgF7
        '
        Me.F2imgF7.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF7.Location = New System.Drawing.Point(123, 22)
        Me.F2imgF7.Name = "F2imgF7"
        Me.F2imgF7.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF7.TabIndex = 19
        Me.F2imgF7.TabStop = False
        '
        'F2imgF6
        '
        Me.F2imgF6.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF6.Location = New System.Drawing.Point(103, 22)
        Me.F2imgF6.Name = "F2imgF6"
        Me.F2imgF6.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF6.TabIndex = 18
        Me.F2imgF6.TabStop = False
        '
        'F2imgF5
        '
        Me.F2imgF5.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF5.Location = New System.Drawing.Point(83, 22)
        Me.F2imgF5.Name = "F2imgF5"
        Me.F2imgF5.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF5.TabIndex = 17
        Me.F2imgF5.TabStop = False
        '
        'F2imgF4
        '
        Me.F2imgF4.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF4.Location = New System.Drawing.Point(63, 22)
        Me.F2imgF4.Name = "F2imgF4"
        Me.F2imgF4.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF4.TabIndex = 16
        Me.F2imgF4.TabStop = False
        '
        'F2imgF3
        '
        Me.F2imgF3.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF3.Location = New System.Drawing.Point(43, 22)
        Me.F2imgF3.Name = "F2imgF3"
        Me.F2imgF3.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF3.TabIndex = 15
        Me.F2imgF3.TabStop = False
        '
        'F2imgF2
        '
        Me.F2imgF2.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF2.Location = New System.Drawing.Point(23, 22)
        Me.F2imgF2.Name = "F2imgF2"
        Me.F2imgF2.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF2.TabIndex = 14
        Me.F2imgF2.TabStop = False
        '
        'F2imgF1
        '
        Me.F2imgF1.BackColor = System.Drawing.Color.Transparent
        Me.F2imgF1.Location = New System.Drawing.Point(3, 22)
        Me.F2imgF1.Name = "F2imgF1"
        Me.F2imgF1.Size = New System.Drawing.Size(16, 25)
        Me.F2imgF1.TabIndex = 13
        Me.F2imgF1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label2.Location = New System.Drawing.Point(223, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "12"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.UseCompatibleTextRendering = True
        Me.Label2.UseMnemonic = False
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label3.Location = New System.Drawing.Point(203, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 20)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "11"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.UseCompatibleTextRendering = True
        Me.Label3.UseMnemonic = False
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label4.Location = New System.Drawing.Point(183, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 20)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "10"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.UseCompatibleTextRendering = True
        Me.Label4.UseMnemonic = False
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label5.Location = New System.Drawing.Point(163, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 20)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "9"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.UseCompatibleTextRendering = True
        Me.Label5.UseMnemonic = False
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label6.Location = New System.Drawing.Point(143, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 20)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "8"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.UseCompatibleTextRendering = True
        Me.Label6.UseMnemonic = False
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label7.Location = New System.Drawing.Point(123, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 20)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label7.UseCompatibleTextRendering = True
        Me.Label7.UseMnemonic = False
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label8.Location = New System.Drawing.Point(103, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 20)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "6"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label8.UseCompatibleTextRendering = True
        Me.Label8.UseMnemonic = False
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label9.Location = New System.Drawing.Point(83, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 20)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "5"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label9.UseCompatibleTextRendering = True
        Me.Label9.UseMnemonic = False
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label10.Location = New System.Drawing.Point(63, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 20)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "4"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label10.UseCompatibleTextRendering = True
        Me.Label10.UseMnemonic = False
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label11.Location = New System.Drawing.Point(43, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 20)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "3"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.UseCompatibleTextRendering = True
        Me.Label11.UseMnemonic = False
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label12.Location = New System.Drawing.Point(23, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 20)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "2"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.UseCompatibleTextRendering = True
        Me.Label12.UseMnemonic = False
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("Lucida Console", 7.0!)
        Me.Label13.Location = New System.Drawing.Point(3, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "F1"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.UseCompatibleTextRendering = True
        Me.Label13.UseMnemonic = False
        '
        'GroupPanelF3
        '
        Me.GroupPanelF3.Controls.Add(Me.groupLabelF3)
        Me.GroupPanelF3.Controls.Add(Me.pCharsF3)
        Me.GroupPanelF3.Location = New System.Drawing.Point(1, 180)
        Me.GroupPanelF3.Name = "GroupPanelF3"
        Me.GroupPanelF3.Size = New System.Drawing.Size(310, 60)
        Me.GroupPanelF3.TabIndex = 16
        '
        'groupLabelF3
        '
        Me.groupLabelF3.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupLabelF3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLabelF3.Location = New System.Drawing.Point(0, 0)
        Me.groupLabelF3.Name = "groupLabelF3"
        Me.groupLabelF3.Size = New System.Drawing.Size(39, 60)
        Me.groupLabelF3.TabIndex = 14
        Me.groupLabelF3.Text = "F3"
        Me.groupLabelF3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pCharsF3
        '
        Me.pCharsF3.BackColor = System.Drawing.Color.Transparent
        Me.pCharsF3.Controls.Add(Me.F3imgF12)
        Me.pCharsF3.Controls.Add(Me.F3imgF11)
        Me.pCharsF3.Controls.Add(Me.F3imgF10)
        Me.pCharsF3.Controls.Add(Me.F3imgF9)
        Me.pCharsF3.Controls.Add(Me.F3imgF8)
        Me.pCharsF3.Controls.Add(Me.F3imgF7)
        Me.pCharsF3.Controls.Add(Me.F3imgF6)
        Me.pCharsF3.Controls.Add(Me.F3imgF5)
        Me.pCharsF3.Controls.Add(Me.F3imgF4)
        Me.pCharsF3.Controls.Add(Me.F3imgF3)
        Me.pCharsF3.Controls.Add(Me.F3imgF2)
        Me.pCharsF3.Controls.Add(Me.F3imgF1)
        Me.pCharsF3.Controls.Add(Me.Label15)
        Me.pCharsF3.Controls.Add(Me.Label16)
        Me.pCharsF3.Controls.Add(Me.Label17)
        Me.pCharsF3.Controls.Add(Me.Label18)
        Me.pCharsF3.Controls.Add(Me.Label19)
        Me.pCharsF3.Controls.Add(Me.Label20)
        Me.pCharsF3.Controls.Add(Me.Label21)
        Me.pCharsF3.Controls.Add(Me.Label22)
        Me.pCharsF3.Controls.Add(Me.Label23)
        Me.pCharsF3.Controls.Add(Me.Label24)
        Me.pCharsF3.Controls.Add(Me.Label25)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
