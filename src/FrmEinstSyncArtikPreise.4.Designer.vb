Partial Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim MarkStyle15 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip15 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel15 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle15 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle15 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle16 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle17 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip16 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel16 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle16 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle16 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle18 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle19 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip17 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel17 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle17 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle17 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle20 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle21 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip18 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel18 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle18 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle18 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle22 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle23 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip19 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel19 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle19 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle19 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle24 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle25 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip20 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel20 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle20 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle20 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle26 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle27 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip21 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel21 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle21 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle21 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle28 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle29 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip22 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel22 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle22 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle22 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle30 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle31 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip23 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel23 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle23 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle23 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle32 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle33 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip24 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel24 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle24 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle24 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle34 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle35 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip25 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel25 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle25 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle25 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        '
        'txtSWPriceRegulation
        '
        Me.txtSWPriceRegulation.Name = "txtSWPriceRegulation"
        Me.txtSWPriceRegulation.RightMark.Style = MarkStyle15
        ScreenTip15.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip15.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip15.FadeColor = System.Drawing.Color.White
        ScreenTip15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip15.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation.ScreenTip = ScreenTip15
        Me.txtSWPriceRegulation.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation.StickyLabel = StickyLabel15
        EditBoxStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle15.FadeColor = System.Drawing.Color.White
        EditBoxStyle15.ProgressStyle = ControlProgressStyle15
        Me.txtSWPriceRegulation.Style = EditBoxStyle15
        Me.txtSWPriceRegulation.TabIndex = 260
        '
        'txtSWPriceRegulation0
        '
        Me.txtSWPriceRegulation0.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation0.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation0.Description = Nothing
        Me.txtSWPriceRegulation0.HintText = ""
        Me.txtSWPriceRegulation0.LeftMark.Style = MarkStyle16
        Me.txtSWPriceRegulation0.Location = New System.Drawing.Point(684, 198)
        Me.txtSWPriceRegulation0.Name = "txtSWPriceRegulation0"
        Me.txtSWPriceRegulation0.RightMark.Style = MarkStyle17
        ScreenTip16.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip16.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip16.FadeColor = System.Drawing.Color.White
        ScreenTip16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip16.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation0.ScreenTip = ScreenTip16
        Me.txtSWPriceRegulation0.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation0.StickyLabel = StickyLabel16
        EditBoxStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle16.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle16.FadeColor = System.Drawing.Color.White
        EditBoxStyle16.ProgressStyle = ControlProgressStyle16
        Me.txtSWPriceRegulation0.Style = EditBoxStyle16
        Me.txtSWPriceRegulation0.TabIndex = 260
        '
        'txtSWPriceRegulation1
        '
        Me.txtSWPriceRegulation1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation1.Description = Nothing
        Me.txtSWPriceRegulation1.HintText = ""
        Me.txtSWPriceRegulation1.LeftMark.Style = MarkStyle18
        Me.txtSWPriceRegulation1.Location = New System.Drawing.Point(684, 224)
        Me.txtSWPriceRegulation1.Name = "txtSWPriceRegulation1"
        Me.txtSWPriceRegulation1.RightMark.Style = MarkStyle19
        ScreenTip17.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip17.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip17.FadeColor = System.Drawing.Color.White
        ScreenTip17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip17.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation1.ScreenTip = ScreenTip17
        Me.txtSWPriceRegulation1.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation1.StickyLabel = StickyLabel17
        EditBoxStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle17.FadeColor = System.Drawing.Color.White
        EditBoxStyle17.ProgressStyle = ControlProgressStyle17
        Me.txtSWPriceRegulation1.Style = EditBoxStyle17
        Me.txtSWPriceRegulation1.TabIndex = 260
        '
        'txtSWPriceRegulation2
        '
        Me.txtSWPriceRegulation2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation2.Description = Nothing
        Me.txtSWPriceRegulation2.HintText = ""
        Me.txtSWPriceRegulation2.LeftMark.Style = MarkStyle20
        Me.txtSWPriceRegulation2.Location = New System.Drawing.Point(684, 250)
        Me.txtSWPriceRegulation2.Name = "txtSWPriceRegulation2"
        Me.txtSWPriceRegulation2.RightMark.Style = MarkStyle21
        ScreenTip18.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip18.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip18.FadeColor = System.Drawing.Color.White
        ScreenTip18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip18.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation2.ScreenTip = ScreenTip18
        Me.txtSWPriceRegulation2.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation2.StickyLabel = StickyLabel18
        EditBoxStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle18.FadeColor = System.Drawing.Color.White
        EditBoxStyle18.ProgressStyle = ControlProgressStyle18
        Me.txtSWPriceRegulation2.Style = EditBoxStyle18
        Me.txtSWPriceRegulation2.TabIndex = 260
        '
        'txtSWPriceRegulation3
        '
        Me.txtSWPriceRegulation3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation3.Description = Nothing
        Me.txtSWPriceRegulation3.HintText = ""
        Me.txtSWPriceRegulation3.LeftMark.Style = MarkStyle22
        Me.txtSWPriceRegulation3.Location = New System.Drawing.Point(684, 276)
        Me.txtSWPriceRegulation3.Name = "txtSWPriceRegulation3"
        Me.txtSWPriceRegulation3.RightMark.Style = MarkStyle23
        ScreenTip19.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip19.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip19.FadeColor = System.Drawing.Color.White
        ScreenTip19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip19.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation3.ScreenTip = ScreenTip19
        Me.txtSWPriceRegulation3.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation3.StickyLabel = StickyLabel19
        EditBoxStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle19.FadeColor = System.Drawing.Color.White
        EditBoxStyle19.ProgressStyle = ControlProgressStyle19
        Me.txtSWPriceRegulation3.Style = EditBoxStyle19
        Me.txtSWPriceRegulation3.TabIndex = 260
        '
        'txtSWPriceRegulation4
        '
        Me.txtSWPriceRegulation4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation4.Description = Nothing
        Me.txtSWPriceRegulation4.HintText = ""
        Me.txtSWPriceRegulation4.LeftMark.Style = MarkStyle24
        Me.txtSWPriceRegulation4.Location = New System.Drawing.Point(684, 302)
        Me.txtSWPriceRegulation4.Name = "txtSWPriceRegulation4"
        Me.txtSWPriceRegulation4.RightMark.Style = MarkStyle25
        ScreenTip20.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip20.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip20.FadeColor = System.Drawing.Color.White
        ScreenTip20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip20.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation4.ScreenTip = ScreenTip20
        Me.txtSWPriceRegulation4.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation4.StickyLabel = StickyLabel20
        EditBoxStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle20.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle20.FadeColor = System.Drawing.Color.White
        EditBoxStyle20.ProgressStyle = ControlProgressStyle20
        Me.txtSWPriceRegulation4.Style = EditBoxStyle20
        Me.txtSWPriceRegulation4.TabIndex = 260
        '
        'txtSWPriceRegulation5
        '
        Me.txtSWPriceRegulation5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation5.Description = Nothing
        Me.txtSWPriceRegulation5.HintText = ""
        Me.txtSWPriceRegulation5.LeftMark.Style = MarkStyle26
        Me.txtSWPriceRegulation5.Location = New System.Drawing.Point(684, 328)
        Me.txtSWPriceRegulation5.Name = "txtSWPriceRegulation5"
        Me.txtSWPriceRegulation5.RightMark.Style = MarkStyle27
        ScreenTip21.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip21.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip21.FadeColor = System.Drawing.Color.White
        ScreenTip21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip21.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation5.ScreenTip = ScreenTip21
        Me.txtSWPriceRegulation5.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation5.StickyLabel = StickyLabel21
        EditBoxStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle21.FadeColor = System.Drawing.Color.White
        EditBoxStyle21.ProgressStyle = ControlProgressStyle21
        Me.txtSWPriceRegulation5.Style = EditBoxStyle21
        Me.txtSWPriceRegulation5.TabIndex = 260
        '
        'txtSWPriceRegulation6
        '
        Me.txtSWPriceRegulation6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation6.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation6.Description = Nothing
        Me.txtSWPriceRegulation6.HintText = ""
        Me.txtSWPriceRegulation6.LeftMark.Style = MarkStyle28
        Me.txtSWPriceRegulation6.Location = New System.Drawing.Point(684, 354)
        Me.txtSWPriceRegulation6.Name = "txtSWPriceRegulation6"
        Me.txtSWPriceRegulation6.RightMark.Style = MarkStyle29
        ScreenTip22.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip22.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip22.FadeColor = System.Drawing.Color.White
        ScreenTip22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip22.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation6.ScreenTip = ScreenTip22
        Me.txtSWPriceRegulation6.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation6.StickyLabel = StickyLabel22
        EditBoxStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle22.FadeColor = System.Drawing.Color.White
        EditBoxStyle22.ProgressStyle = ControlProgressStyle22
        Me.txtSWPriceRegulation6.Style = EditBoxStyle22
        Me.txtSWPriceRegulation6.TabIndex = 260
        '
        'txtSWPriceRegulation7
        '
        Me.txtSWPriceRegulation7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation7.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation7.Description = Nothing
        Me.txtSWPriceRegulation7.HintText = ""
        Me.txtSWPriceRegulation7.LeftMark.Style = MarkStyle30
        Me.txtSWPriceRegulation7.Location = New System.Drawing.Point(684, 380)
        Me.txtSWPriceRegulation7.Name = "txtSWPriceRegulation7"
        Me.txtSWPriceRegulation7.RightMark.Style = MarkStyle31
        ScreenTip23.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip23.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip23.FadeColor = System.Drawing.Color.White
        ScreenTip23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip23.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation7.ScreenTip = ScreenTip23
        Me.txtSWPriceRegulation7.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation7.StickyLabel = StickyLabel23
        EditBoxStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle23.FadeColor = System.Drawing.Color.White
        EditBoxStyle23.ProgressStyle = ControlProgressStyle23
        Me.txtSWPriceRegulation7.Style = EditBoxStyle23
        Me.txtSWPriceRegulation7.TabIndex = 260
        '
        'txtSWPriceRegulation8
        '
        Me.txtSWPriceRegulation8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation8.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation8.Description = Nothing
        Me.txtSWPriceRegulation8.HintText = ""
        Me.txtSWPriceRegulation8.LeftMark.Style = MarkStyle32
        Me.txtSWPriceRegulation8.Location = New System.Drawing.Point(684, 406)
        Me.txtSWPriceRegulation8.Name = "txtSWPriceRegulation8"
        Me.txtSWPriceRegulation8.RightMark.Style = MarkStyle33
        ScreenTip24.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip24.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip24.FadeColor = System.Drawing.Color.White
        ScreenTip24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip24.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation8.ScreenTip = ScreenTip24
        Me.txtSWPriceRegulation8.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation8.StickyLabel = StickyLabel24
        EditBoxStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle24.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle24.FadeColor = System.Drawing.Color.White
        EditBoxStyle24.ProgressStyle = ControlProgressStyle24
        Me.txtSWPriceRegulation8.Style = EditBoxStyle24
        Me.txtSWPriceRegulation8.TabIndex = 260
        '
        'txtSWPriceRegulation9
        '
        Me.txtSWPriceRegulation9.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPriceRegulation9.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPriceRegulation9.Description = Nothing
        Me.txtSWPriceRegulation9.HintText = ""
        Me.txtSWPriceRegulation9.LeftMark.Style = MarkStyle34
        Me.txtSWPriceRegulation9.Location = New System.Drawing.Point(684, 432)
        Me.txtSWPriceRegulation9.Name = "txtSWPriceRegulation9"
        Me.txtSWPriceRegulation9.RightMark.Style = MarkStyle35
        ScreenTip25.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip25.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip25.FadeColor = System.Drawing.Color.White
        ScreenTip25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip25.ForeColor = System.Drawing.Color.Black
        Me.txtSWPriceRegulation9.ScreenTip = ScreenTip25
        Me.txtSWPriceRegulation9.Size = New System.Drawing.Size(80, 20)
        Me.txtSWPriceRegulation9.StickyLabel = StickyLabel25
        EditBoxStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle25.FadeColor = System.Drawing.Color.White
        EditBoxStyle25.ProgressStyle = ControlProgressStyle25
        Me.txtSWPriceRegulation9.Style = EditBoxStyle25
        Me.txtSWPriceRegulation9.TabIndex = 260
        '
        'CmdPrüfen
        '
        Me.CmdPrüfen.Image = My.Resources.Resources.magnifier
        Me.CmdPrüfen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdPrüfen.Location = New System.Drawing.Point(417, 108)
        Me.CmdPrüfen.Name = "CmdPrüfen"
        Me.CmdPrüfen.Size = New System.Drawing.Size(128, 20)
        Me.CmdPrüfen.TabIndex = 275
        Me.CmdPrüfen.Text = "Zuweisungen prüfen"
        Me.CmdPrüfen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdPrüfen.UseVisualStyleBackColor = True
        '
        'lblVorschautext
        '
        Me.lblVorschautext.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblVorschautext.Location = New System.Drawing.Point(110, 459)
        Me.lblVorschautext.Name = "lblVorschautext"
        Me.lblVorschautext.Size = New System.Drawing.Size(530, 20)
        Me.lblVorschautext.TabIndex = 276
        Me.lblVorschautext.Text = "Label1"
        '
        'FrmEinstSyncArtikPreise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(1050, 540)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(1065, 540)
        Me.Controls.Add(Me.lblVorschautext)
        Me.Controls.Add(Me.CmdPrüfen)
        Me.Controls.Add(Me.Lbl30TagePreis)
        Me.Controls.Add(Me.ComboSelFeldPseudopreis)
        Me.Controls.Add(Me.ComboVerkaufspreisgruppe)
        Me.Controls.Add(Me.ComboPriceGroup)
        Me.Controls.Add(Me.chkArtikLiveshoppingAktiv)
        Me.Controls.Add(Me.lblLiveshoppingHinweis)
        Me.Controls.Add(Me.txtSWPriceLive)
        Me.Controls.Add(Me.lblSWPriceLive)
        Me.Controls.Add(Me.lblSWPriceLiveBis)
        Me.Controls.Add(Me.txtSWPriceLiveBis)
        Me.Controls.Add(Me.txtSWPriceLiveVon)
        Me.Controls.Add(Me.lblSWPriceLiveVon)
        Me.Controls.Add(Me.lblSelFeldPseudopreis)
        Me.Controls.Add(Me.txtSWPriceRegulation9)
        Me.Controls.Add(Me.txtSWPriceRegulation8)
        Me.Controls.Add(Me.txtSWPriceRegulation7)
        Me.Controls.Add(Me.txtSWPriceRegulation6)
        Me.Controls.Add(Me.txtSWPriceRegulation5)
        Me.Controls.Add(Me.txtSWPriceRegulation4)
        Me.Controls.Add(Me.txtSWPriceRegulation3)
        Me.Controls.Add(Me.txtSWPriceRegulation2)
        Me.Controls.Add(Me.txtSWPriceRegulation1)
        Me.Controls.Add(Me.txtSWPriceRegulation0)
        Me.Controls.Add(Me.txtSWPriceRegulation)
        Me.Controls.Add(Me.txtSWPricePercent)
        Me.Controls.Add(Me.txtSWPricePSEUDO9)
        Me.Controls.Add(Me.txtSWPricePSEUDO8)
        Me.Controls.Add(Me.txtSWPricePSEUDO7)
        Me.Controls.Add(Me.txtSWPricePSEUDO6)
        Me.Controls.Add(Me.txtSWPricePSEUDO5)
        Me.Controls.Add(Me.txtSWPricePSEUDO4)
        Me.Controls.Add(Me.txtSWPricePSEUDO3)
        Me.Controls.Add(Me.txtSWPricePSEUDO2)
        Me.Controls.Add(Me.txtSWPricePSEUDO1)
        Me.Controls.Add(Me.txtSWPricePSEUDO0)
        Me.Controls.Add(Me.txtSWPricePSEUDO)
        Me.Controls.Add(Me.txtSWPRICE)
        Me.Controls.Add(Me.txtSWPRICETO)
        Me.Controls.Add(Me.txtSWPRICEFROM)
        Me.Controls.Add(Me.lblPseudopreis)
        Me.Controls.Add(Me.lblPreis_Basis)
        Me.Controls.Add(Me.lblPriceGroup)
        Me.Controls.Add(Me.lblVerkaufspreisgruppe)
        Me.Controls.Add(Me.cmdVerkaufspreisgruppeAutofill)
        Me.Controls.Add(Me.cmdVKPreisgruppeAbbruch)
        Me.Controls.Add(Me.cmdVKPreisgruppeProzent)
        Me.Controls.Add(Me.cmdVKPreisgruppePREIS)
        Me.Controls.Add(Me.lblVerkaufspreisgruppeBeschreibung)
        Me.Controls.Add(Me.txtSWPRICEFROM0)
        Me.Controls.Add(Me.cmdLL_FX)
        Me.Controls.Add(Me.lblVorschau)
        Me.Controls.Add(Me.lblBisMenge)
        Me.Controls.Add(Me.txtSWPRICETO8)
        Me.Controls.Add(Me.txtSWPRICETO9)
        Me.Controls.Add(Me.txtSWPRICETO7)
        Me.Controls.Add(Me.txtSWPRICETO6)
        Me.Controls.Add(Me.txtSWPRICETO5)
        Me.Controls.Add(Me.txtSWPRICETO3)
        Me.Controls.Add(Me.txtSWPRICETO4)
        Me.Controls.Add(Me.txtSWPRICETO2)
        Me.Controls.Add(Me.txtSWPRICETO1)
        Me.Controls.Add(Me.txtSWPRICETO0)
        Me.Controls.Add(Me.lblProzente)
        Me.Controls.Add(Me.txtSWPricePercent8)
        Me.Controls.Add(Me.txtSWPricePercent9)
        Me.Controls.Add(Me.txtSWPricePercent7)
        Me.Controls.Add(Me.txtSWPricePercent6)
        Me.Controls.Add(Me.txtSWPricePercent5)
        Me.Controls.Add(Me.txtSWPricePercent3)
        Me.Controls.Add(Me.txtSWPricePercent4)
        Me.Controls.Add(Me.txtSWPricePercent2)
        Me.Controls.Add(Me.txtSWPricePercent1)
        Me.Controls.Add(Me.txtSWPricePercent0)
        Me.Controls.Add(Me.lblPreis)
        Me.Controls.Add(Me.txtSWPRICE8)
        Me.Controls.Add(Me.txtSWPRICE9)
        Me.Controls.Add(Me.txtSWPRICE7)
        Me.Controls.Add(Me.txtSWPRICE6)
        Me.Controls.Add(Me.txtSWPRICE5)
        Me.Controls.Add(Me.txtSWPRICE3)
        Me.Controls.Add(Me.txtSWPRICE4)
        Me.Controls.Add(Me.txtSWPRICE2)
        Me.Controls.Add(Me.txtSWPRICE1)
        Me.Controls.Add(Me.txtSWPRICE0)
        Me.Controls.Add(Me.txtSWPRICEFROM8)
        Me.Controls.Add(Me.txtSWPRICEFROM9)
        Me.Controls.Add(Me.txtSWPRICEFROM7)
        Me.Controls.Add(Me.txtSWPRICEFROM6)
        Me.Controls.Add(Me.txtSWPRICEFROM5)
        Me.Controls.Add(Me.txtSWPRICEFROM3)
        Me.Controls.Add(Me.txtSWPRICEFROM4)
        Me.Controls.Add(Me.txtSWPRICEFROM2)
        Me.Controls.Add(Me.txtSWPRICEFROM1)
        Me.Controls.Add(Me.Divider1)
        Me.Controls.Add(Me.lblAbMenge)
        Me.Controls.Add(Me.lbl9)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.lbl0)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.PanelOben)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmEinstSyncArtikPreise"
        Me.Text = "frmEinstSyncArtikelStaffelpreise"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAbMenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPreis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProzente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBisMenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVerkaufspreisgruppeBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVKPreisgruppePREIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVKPreisgruppeProzent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVKPreisgruppeAbbruch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVerkaufspreisgruppeAutofill, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVerkaufspreisgruppe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPriceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPreis_Basis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPseudopreis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICEFROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICETO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPRICE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePSEUDO9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPricePercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSelFeldPseudopreis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSWPriceLiveVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceLiveVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceLiveBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSWPriceLiveBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSWPriceLive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceLive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLiveshoppingHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbl30TagePreis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSWPriceRegulation9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
