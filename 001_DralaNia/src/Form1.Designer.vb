Option Strict On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.btn_TranslateBaseFormula = New System.Windows.Forms.Button()
        Me.btn_TranslateReverseFormula = New System.Windows.Forms.Button()
        Me.btn_OpenExamples = New System.Windows.Forms.Button()
        Me.btn_OpenMicrosoftMath = New System.Windows.Forms.Button()
        Me.btn_WolframAlpha = New System.Windows.Forms.Button()
        Me.btn_OpenCymath = New System.Windows.Forms.Button()
        Me.btn_SolveWithWolfram = New System.Windows.Forms.Button()
        Me.btn_MathSymbols = New System.Windows.Forms.Button()
        Me.btn_SimplifyWithWolfram = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.chk_Approximated = New System.Windows.Forms.CheckBox()
        Me.chk_MoreDigits = New System.Windows.Forms.CheckBox()
        Me.chk_WebHTML = New System.Windows.Forms.CheckBox()
        Me.chk_WebXML = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btn_Test = New System.Windows.Forms.Button()
        Me.MyTrackBar1 = New DralaNia.MyTrackBar()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(660, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(234, 48)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Single letters from Dot-Net identifiers" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(change letter clicking on the l" & _
    "etter)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(change case clicking on the identifier)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(35, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Dot-Net equation"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label7.Location = New System.Drawing.Point(521, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 16)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "with Wolfram Alpha"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label8.Location = New System.Drawing.Point(35, 276)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(272, 16)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Dot-Net equation - with the original identifiers."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(446, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 16)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = " from DotNet equation"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label9.Location = New System.Drawing.Point(445, 276)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 16)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = " from Math notation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(35, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(305, 16)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Math notation equation - with single letter symbols. "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(35, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(336, 16)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Math notation equation.    Compute with math solvers,  or" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(443, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 16)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "or"
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BackColor = System.Drawing.Color.LemonChiffon
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.Location = New System.Drawing.Point(656, 97)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(241, 254)
        Me.ListView1.TabIndex = 11
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'btn_TranslateBaseFormula
        '
        Me.btn_TranslateBaseFormula.AutoSize = True
        Me.btn_TranslateBaseFormula.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_TranslateBaseFormula.BackColor = System.Drawing.Color.White
        Me.btn_TranslateBaseFormula.BackgroundImage = CType(resources.GetObject("btn_TranslateBaseFormula.BackgroundImage"), System.Drawing.Image)
        Me.btn_TranslateBaseFormula.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_TranslateBaseFormula.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btn_TranslateBaseFormula.FlatAppearance.BorderSize = 0
        Me.btn_TranslateBaseFormula.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.btn_TranslateBaseFormula.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TranslateBaseFormula.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TranslateBaseFormula.Location = New System.Drawing.Point(364, 100)
        Me.btn_TranslateBaseFormula.Name = "btn_TranslateBaseFormula"
        Me.btn_TranslateBaseFormula.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_TranslateBaseFormula.Size = New System.Drawing.Size(84, 25)
        Me.btn_TranslateBaseFormula.TabIndex = 20
        Me.btn_TranslateBaseFormula.Text = "TRANSLATE"
        Me.btn_TranslateBaseFormula.UseVisualStyleBackColor = False
        '
        'btn_TranslateReverseFormula
        '
        Me.btn_TranslateReverseFormula.AutoSize = True
        Me.btn_TranslateReverseFormula.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_TranslateReverseFormula.BackColor = System.Drawing.Color.White
        Me.btn_TranslateReverseFormula.BackgroundImage = CType(resources.GetObject("btn_TranslateReverseFormula.BackgroundImage"), System.Drawing.Image)
        Me.btn_TranslateReverseFormula.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_TranslateReverseFormula.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btn_TranslateReverseFormula.FlatAppearance.BorderSize = 0
        Me.btn_TranslateReverseFormula.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.btn_TranslateReverseFormula.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TranslateReverseFormula.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TranslateReverseFormula.Location = New System.Drawing.Point(364, 270)
        Me.btn_TranslateReverseFormula.Name = "btn_TranslateReverseFormula"
        Me.btn_TranslateReverseFormula.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_TranslateReverseFormula.Size = New System.Drawing.Size(84, 25)
        Me.btn_TranslateReverseFormula.TabIndex = 30
        Me.btn_TranslateReverseFormula.Text = "TRANSLATE"
        Me.btn_TranslateReverseFormula.UseVisualStyleBackColor = False
        '
        'btn_OpenExamples
        '
        Me.btn_OpenExamples.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OpenExamples.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_OpenExamples.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_OpenExamples.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_OpenExamples.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OpenExamples.Location = New System.Drawing.Point(679, 7)
        Me.btn_OpenExamples.Name = "btn_OpenExamples"
        Me.btn_OpenExamples.Size = New System.Drawing.Size(218, 24)
        Me.btn_OpenExamples.TabIndex = 12
        Me.btn_OpenExamples.Text = "Open user annotations and examples"
        Me.btn_OpenExamples.UseVisualStyleBackColor = False
        '
        'btn_OpenMicrosoftMath
        '
        Me.btn_OpenMicrosoftMath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OpenMicrosoftMath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_OpenMicrosoftMath.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_OpenMicrosoftMath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_OpenMicrosoftMath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OpenMicrosoftMath.Location = New System.Drawing.Point(533, 7)
        Me.btn_OpenMicrosoftMath.Name = "btn_OpenMicrosoftMath"
        Me.btn_OpenMicrosoftMath.Size = New System.Drawing.Size(142, 24)
        Me.btn_OpenMicrosoftMath.TabIndex = 16
        Me.btn_OpenMicrosoftMath.Text = "Microsoft Mathematics"
        Me.btn_OpenMicrosoftMath.UseVisualStyleBackColor = False
        '
        'btn_WolframAlpha
        '
        Me.btn_WolframAlpha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_WolframAlpha.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_WolframAlpha.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_WolframAlpha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_WolframAlpha.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_WolframAlpha.Location = New System.Drawing.Point(163, 7)
        Me.btn_WolframAlpha.Name = "btn_WolframAlpha"
        Me.btn_WolframAlpha.Size = New System.Drawing.Size(134, 24)
        Me.btn_WolframAlpha.TabIndex = 15
        Me.btn_WolframAlpha.Text = "Open Wolfram Alpha"
        Me.btn_WolframAlpha.UseVisualStyleBackColor = False
        '
        'btn_OpenCymath
        '
        Me.btn_OpenCymath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OpenCymath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_OpenCymath.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_OpenCymath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_OpenCymath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OpenCymath.Location = New System.Drawing.Point(300, 7)
        Me.btn_OpenCymath.Name = "btn_OpenCymath"
        Me.btn_OpenCymath.Size = New System.Drawing.Size(101, 24)
        Me.btn_OpenCymath.TabIndex = 14
        Me.btn_OpenCymath.Text = "Open CY Math"
        Me.btn_OpenCymath.UseVisualStyleBackColor = False
        '
        'btn_SolveWithWolfram
        '
        Me.btn_SolveWithWolfram.AutoSize = True
        Me.btn_SolveWithWolfram.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_SolveWithWolfram.BackColor = System.Drawing.Color.White
        Me.btn_SolveWithWolfram.BackgroundImage = CType(resources.GetObject("btn_SolveWithWolfram.BackgroundImage"), System.Drawing.Image)
        Me.btn_SolveWithWolfram.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_SolveWithWolfram.FlatAppearance.BorderSize = 0
        Me.btn_SolveWithWolfram.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.btn_SolveWithWolfram.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_SolveWithWolfram.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SolveWithWolfram.ForeColor = System.Drawing.Color.DarkBlue
        Me.btn_SolveWithWolfram.Location = New System.Drawing.Point(465, 185)
        Me.btn_SolveWithWolfram.Name = "btn_SolveWithWolfram"
        Me.btn_SolveWithWolfram.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_SolveWithWolfram.Size = New System.Drawing.Size(54, 25)
        Me.btn_SolveWithWolfram.TabIndex = 26
        Me.btn_SolveWithWolfram.Text = "SOLVE"
        Me.btn_SolveWithWolfram.UseVisualStyleBackColor = False
        '
        'btn_MathSymbols
        '
        Me.btn_MathSymbols.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_MathSymbols.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_MathSymbols.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_MathSymbols.Location = New System.Drawing.Point(404, 7)
        Me.btn_MathSymbols.Name = "btn_MathSymbols"
        Me.btn_MathSymbols.Size = New System.Drawing.Size(126, 24)
        Me.btn_MathSymbols.TabIndex = 17
        Me.btn_MathSymbols.Text = "Open Math symbols"
        Me.btn_MathSymbols.UseVisualStyleBackColor = True
        '
        'btn_SimplifyWithWolfram
        '
        Me.btn_SimplifyWithWolfram.AutoSize = True
        Me.btn_SimplifyWithWolfram.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_SimplifyWithWolfram.BackColor = System.Drawing.Color.White
        Me.btn_SimplifyWithWolfram.BackgroundImage = CType(resources.GetObject("btn_SimplifyWithWolfram.BackgroundImage"), System.Drawing.Image)
        Me.btn_SimplifyWithWolfram.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_SimplifyWithWolfram.FlatAppearance.BorderSize = 0
        Me.btn_SimplifyWithWolfram.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.btn_SimplifyWithWolfram.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_SimplifyWithWolfram.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SimplifyWithWolfram.ForeColor = System.Drawing.Color.DarkBlue
        Me.btn_SimplifyWithWolfram.Location = New System.Drawing.Point(371, 185)
        Me.btn_SimplifyWithWolfram.Name = "btn_SimplifyWithWolfram"
        Me.btn_SimplifyWithWolfram.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_SimplifyWithWolfram.Size = New System.Drawing.Size(68, 25)
        Me.btn_SimplifyWithWolfram.TabIndex = 24
        Me.btn_SimplifyWithWolfram.Text = "SIMPLIFY"
        Me.btn_SimplifyWithWolfram.UseVisualStyleBackColor = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BackColor = System.Drawing.Color.Honeydew
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox1.DetectUrls = False
        Me.RichTextBox1.Font = New System.Drawing.Font("Courier New", 11.25!)
        Me.RichTextBox1.HideSelection = False
        Me.RichTextBox1.Location = New System.Drawing.Point(12, 39)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(631, 58)
        Me.RichTextBox1.TabIndex = 33
        Me.RichTextBox1.Text = ""
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox2.BackColor = System.Drawing.Color.LemonChiffon
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox2.DetectUrls = False
        Me.RichTextBox2.Font = New System.Drawing.Font("Courier New", 11.25!)
        Me.RichTextBox2.HideSelection = False
        Me.RichTextBox2.Location = New System.Drawing.Point(12, 124)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox2.Size = New System.Drawing.Size(631, 58)
        Me.RichTextBox2.TabIndex = 34
        Me.RichTextBox2.Text = ""
        '
        'RichTextBox3
        '
        Me.RichTextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox3.BackColor = System.Drawing.Color.LemonChiffon
        Me.RichTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox3.DetectUrls = False
        Me.RichTextBox3.Font = New System.Drawing.Font("Courier New", 11.25!)
        Me.RichTextBox3.HideSelection = False
        Me.RichTextBox3.Location = New System.Drawing.Point(12, 209)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox3.Size = New System.Drawing.Size(631, 58)
        Me.RichTextBox3.TabIndex = 35
        Me.RichTextBox3.Text = ""
        '
        'RichTextBox4
        '
        Me.RichTextBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox4.BackColor = System.Drawing.Color.Honeydew
        Me.RichTextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox4.DetectUrls = False
        Me.RichTextBox4.Font = New System.Drawing.Font("Courier New", 11.25!)
        Me.RichTextBox4.HideSelection = False
        Me.RichTextBox4.Location = New System.Drawing.Point(12, 294)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox4.Size = New System.Drawing.Size(631, 58)
        Me.RichTextBox4.TabIndex = 36
        Me.RichTextBox4.Text = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 100)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 21)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 184)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(17, 21)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 38
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(16, 269)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(17, 21)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 39
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(15, 18)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(19, 19)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 40
        Me.PictureBox4.TabStop = False
        '
        'chk_Approximated
        '
        Me.chk_Approximated.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_Approximated.AutoSize = True
        Me.chk_Approximated.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.chk_Approximated.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Approximated.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Approximated.Location = New System.Drawing.Point(292, 366)
        Me.chk_Approximated.Name = "chk_Approximated"
        Me.chk_Approximated.Size = New System.Drawing.Size(111, 20)
        Me.chk_Approximated.TabIndex = 41
        Me.chk_Approximated.Text = "Approximated"
        Me.chk_Approximated.UseVisualStyleBackColor = False
        '
        'chk_MoreDigits
        '
        Me.chk_MoreDigits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_MoreDigits.AutoSize = True
        Me.chk_MoreDigits.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.chk_MoreDigits.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_MoreDigits.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_MoreDigits.Location = New System.Drawing.Point(410, 366)
        Me.chk_MoreDigits.Name = "chk_MoreDigits"
        Me.chk_MoreDigits.Size = New System.Drawing.Size(93, 20)
        Me.chk_MoreDigits.TabIndex = 42
        Me.chk_MoreDigits.Text = "More digits"
        Me.chk_MoreDigits.UseVisualStyleBackColor = False
        '
        'chk_WebHTML
        '
        Me.chk_WebHTML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_WebHTML.AutoSize = True
        Me.chk_WebHTML.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.chk_WebHTML.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_WebHTML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_WebHTML.Location = New System.Drawing.Point(512, 366)
        Me.chk_WebHTML.Name = "chk_WebHTML"
        Me.chk_WebHTML.Size = New System.Drawing.Size(181, 20)
        Me.chk_WebHTML.TabIndex = 43
        Me.chk_WebHTML.Text = "Open web page as HTML"
        Me.chk_WebHTML.UseVisualStyleBackColor = False
        '
        'chk_WebXML
        '
        Me.chk_WebXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_WebXML.AutoSize = True
        Me.chk_WebXML.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.chk_WebXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_WebXML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_WebXML.Location = New System.Drawing.Point(699, 366)
        Me.chk_WebXML.Name = "chk_WebXML"
        Me.chk_WebXML.Size = New System.Drawing.Size(170, 20)
        Me.chk_WebXML.TabIndex = 44
        Me.chk_WebXML.Text = "Open web page as XML"
        Me.chk_WebXML.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 360)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(908, 31)
        Me.StatusStrip1.TabIndex = 45
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DimGray
        Me.Label10.Location = New System.Drawing.Point(224, 368)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 16)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "Options"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(9, 368)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 16)
        Me.Label11.TabIndex = 48
        Me.Label11.Text = "Text size"
        '
        'btn_Test
        '
        Me.btn_Test.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_Test.BackColor = System.Drawing.Color.White
        Me.btn_Test.BackgroundImage = CType(resources.GetObject("btn_Test.BackgroundImage"), System.Drawing.Image)
        Me.btn_Test.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Test.FlatAppearance.BorderSize = 0
        Me.btn_Test.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.btn_Test.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Test.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Test.ForeColor = System.Drawing.Color.DarkBlue
        Me.btn_Test.Location = New System.Drawing.Point(586, 268)
        Me.btn_Test.Name = "btn_Test"
        Me.btn_Test.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_Test.Size = New System.Drawing.Size(54, 24)
        Me.btn_Test.TabIndex = 50
        Me.btn_Test.Text = "TEST"
        Me.btn_Test.UseVisualStyleBackColor = False
        '
        'MyTrackBar1
        '
        Me.MyTrackBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MyTrackBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MyTrackBar1.BorderRoundRectSize = New System.Drawing.Size(8, 8)
        Me.MyTrackBar1.DefaultValue = 0
        Me.MyTrackBar1.ForeColor = System.Drawing.Color.Silver
        Me.MyTrackBar1.LargeChange = CType(5, UInteger)
        Me.MyTrackBar1.Location = New System.Drawing.Point(83, 363)
        Me.MyTrackBar1.Logaritmicity = 1.0!
        Me.MyTrackBar1.Maximum = 10
        Me.MyTrackBar1.Name = "MyTrackBar1"
        Me.MyTrackBar1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.MyTrackBar1.Size = New System.Drawing.Size(133, 27)
        Me.MyTrackBar1.SmallChange = CType(1, UInteger)
        Me.MyTrackBar1.TabIndex = 49
        Me.MyTrackBar1.TextColor = System.Drawing.Color.Transparent
        Me.MyTrackBar1.ThumbOuterColor = System.Drawing.Color.DarkGray
        Me.MyTrackBar1.ThumbRoundRectSize = New System.Drawing.Size(12, 12)
        Me.MyTrackBar1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.MyTrackBar1.Value = 1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(908, 391)
        Me.Controls.Add(Me.btn_Test)
        Me.Controls.Add(Me.MyTrackBar1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.chk_WebXML)
        Me.Controls.Add(Me.chk_WebHTML)
        Me.Controls.Add(Me.chk_MoreDigits)
        Me.Controls.Add(Me.chk_Approximated)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.RichTextBox4)
        Me.Controls.Add(Me.RichTextBox3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.btn_MathSymbols)
        Me.Controls.Add(Me.btn_OpenCymath)
        Me.Controls.Add(Me.btn_WolframAlpha)
        Me.Controls.Add(Me.btn_OpenMicrosoftMath)
        Me.Controls.Add(Me.btn_OpenExamples)
        Me.Controls.Add(Me.btn_TranslateBaseFormula)
        Me.Controls.Add(Me.btn_TranslateReverseFormula)
        Me.Controls.Add(Me.btn_SolveWithWolfram)
        Me.Controls.Add(Me.btn_SimplifyWithWolfram)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(924, 428)
        Me.Name = "Form1"
        Me.Opacity = 0R
        Me.Text = "Form1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btn_TranslateReverseFormula As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents btn_OpenExamples As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_OpenMicrosoftMath As System.Windows.Forms.Button
    Friend WithEvents btn_WolframAlpha As System.Windows.Forms.Button
    Friend WithEvents btn_OpenCymath As System.Windows.Forms.Button
    Friend WithEvents btn_SolveWithWolfram As System.Windows.Forms.Button
    Friend WithEvents btn_MathSymbols As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_SimplifyWithWolfram As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_TranslateBaseFormula As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents chk_Approximated As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MoreDigits As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WebHTML As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WebXML As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MyTrackBar1 As DralaNia.MyTrackBar
    Friend WithEvents btn_Test As System.Windows.Forms.Button

End Class
