<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class projects
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(projects))
        Dim IdLabel As System.Windows.Forms.Label
        Dim VideoLabel As System.Windows.Forms.Label
        Dim CompanyLabel As System.Windows.Forms.Label
        Dim ProyectLabel As System.Windows.Forms.Label
        Dim ReferenceLabel As System.Windows.Forms.Label
        Dim Fec_iniLabel As System.Windows.Forms.Label
        Dim Fec_finLabel As System.Windows.Forms.Label
        Dim Video_rutaLabel As System.Windows.Forms.Label
        Me.DordaTroDataSet1 = New VideoMetriks.DordaTroDataSet1
        Me.VIDEO_METRIKSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.VIDEO_METRIKSTableAdapter = New VideoMetriks.DordaTroDataSet1TableAdapters.VIDEO_METRIKSTableAdapter
        Me.TableAdapterManager = New VideoMetriks.DordaTroDataSet1TableAdapters.TableAdapterManager
        Me.VIDEO_METRIKSBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.VIDEO_METRIKSBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton
        Me.IdTextBox = New System.Windows.Forms.TextBox
        Me.VideoTextBox = New System.Windows.Forms.TextBox
        Me.CompanyTextBox = New System.Windows.Forms.TextBox
        Me.ProyectTextBox = New System.Windows.Forms.TextBox
        Me.ReferenceTextBox = New System.Windows.Forms.TextBox
        Me.Fec_iniDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.Fec_finDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.Video_rutaTextBox = New System.Windows.Forms.TextBox
        IdLabel = New System.Windows.Forms.Label
        VideoLabel = New System.Windows.Forms.Label
        CompanyLabel = New System.Windows.Forms.Label
        ProyectLabel = New System.Windows.Forms.Label
        ReferenceLabel = New System.Windows.Forms.Label
        Fec_iniLabel = New System.Windows.Forms.Label
        Fec_finLabel = New System.Windows.Forms.Label
        Video_rutaLabel = New System.Windows.Forms.Label
        CType(Me.DordaTroDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VIDEO_METRIKSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VIDEO_METRIKSBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.VIDEO_METRIKSBindingNavigator.SuspendLayout()
        Me.SuspendLayout()
        '
        'IdLabel
        '
        IdLabel.AutoSize = True
        IdLabel.ForeColor = System.Drawing.Color.White
        IdLabel.Location = New System.Drawing.Point(12, 34)
        IdLabel.Name = "IdLabel"
        IdLabel.Size = New System.Drawing.Size(19, 13)
        IdLabel.TabIndex = 1
        IdLabel.Text = "Id:"
        '
        'VideoLabel
        '
        VideoLabel.AutoSize = True
        VideoLabel.ForeColor = System.Drawing.Color.White
        VideoLabel.Location = New System.Drawing.Point(12, 60)
        VideoLabel.Name = "VideoLabel"
        VideoLabel.Size = New System.Drawing.Size(36, 13)
        VideoLabel.TabIndex = 3
        VideoLabel.Text = "video:"
        '
        'CompanyLabel
        '
        CompanyLabel.AutoSize = True
        CompanyLabel.ForeColor = System.Drawing.Color.White
        CompanyLabel.Location = New System.Drawing.Point(12, 86)
        CompanyLabel.Name = "CompanyLabel"
        CompanyLabel.Size = New System.Drawing.Size(53, 13)
        CompanyLabel.TabIndex = 5
        CompanyLabel.Text = "company:"
        '
        'ProyectLabel
        '
        ProyectLabel.AutoSize = True
        ProyectLabel.ForeColor = System.Drawing.Color.White
        ProyectLabel.Location = New System.Drawing.Point(12, 112)
        ProyectLabel.Name = "ProyectLabel"
        ProyectLabel.Size = New System.Drawing.Size(45, 13)
        ProyectLabel.TabIndex = 7
        ProyectLabel.Text = "proyect:"
        '
        'ReferenceLabel
        '
        ReferenceLabel.AutoSize = True
        ReferenceLabel.ForeColor = System.Drawing.Color.White
        ReferenceLabel.Location = New System.Drawing.Point(12, 138)
        ReferenceLabel.Name = "ReferenceLabel"
        ReferenceLabel.Size = New System.Drawing.Size(55, 13)
        ReferenceLabel.TabIndex = 9
        ReferenceLabel.Text = "reference:"
        '
        'Fec_iniLabel
        '
        Fec_iniLabel.AutoSize = True
        Fec_iniLabel.ForeColor = System.Drawing.Color.White
        Fec_iniLabel.Location = New System.Drawing.Point(12, 165)
        Fec_iniLabel.Name = "Fec_iniLabel"
        Fec_iniLabel.Size = New System.Drawing.Size(38, 13)
        Fec_iniLabel.TabIndex = 11
        Fec_iniLabel.Text = "fec ini:"
        '
        'Fec_finLabel
        '
        Fec_finLabel.AutoSize = True
        Fec_finLabel.ForeColor = System.Drawing.Color.White
        Fec_finLabel.Location = New System.Drawing.Point(12, 191)
        Fec_finLabel.Name = "Fec_finLabel"
        Fec_finLabel.Size = New System.Drawing.Size(39, 13)
        Fec_finLabel.TabIndex = 13
        Fec_finLabel.Text = "fec fin:"
        '
        'Video_rutaLabel
        '
        Video_rutaLabel.AutoSize = True
        Video_rutaLabel.ForeColor = System.Drawing.Color.White
        Video_rutaLabel.Location = New System.Drawing.Point(12, 216)
        Video_rutaLabel.Name = "Video_rutaLabel"
        Video_rutaLabel.Size = New System.Drawing.Size(57, 13)
        Video_rutaLabel.TabIndex = 15
        Video_rutaLabel.Text = "video ruta:"
        '
        'DordaTroDataSet1
        '
        Me.DordaTroDataSet1.DataSetName = "DordaTroDataSet1"
        Me.DordaTroDataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'VIDEO_METRIKSBindingSource
        '
        Me.VIDEO_METRIKSBindingSource.DataMember = "VIDEO_METRIKS"
        Me.VIDEO_METRIKSBindingSource.DataSource = Me.DordaTroDataSet1
        '
        'VIDEO_METRIKSTableAdapter
        '
        Me.VIDEO_METRIKSTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.UpdateOrder = VideoMetriks.DordaTroDataSet1TableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        Me.TableAdapterManager.VIDEO_METRIKSTableAdapter = Me.VIDEO_METRIKSTableAdapter
        '
        'VIDEO_METRIKSBindingNavigator
        '
        Me.VIDEO_METRIKSBindingNavigator.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.VIDEO_METRIKSBindingNavigator.BindingSource = Me.VIDEO_METRIKSBindingSource
        Me.VIDEO_METRIKSBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.VIDEO_METRIKSBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.VIDEO_METRIKSBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.VIDEO_METRIKSBindingNavigatorSaveItem})
        Me.VIDEO_METRIKSBindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.VIDEO_METRIKSBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.VIDEO_METRIKSBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.VIDEO_METRIKSBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.VIDEO_METRIKSBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.VIDEO_METRIKSBindingNavigator.Name = "VIDEO_METRIKSBindingNavigator"
        Me.VIDEO_METRIKSBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.VIDEO_METRIKSBindingNavigator.Size = New System.Drawing.Size(282, 25)
        Me.VIDEO_METRIKSBindingNavigator.TabIndex = 0
        Me.VIDEO_METRIKSBindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(ComponentResourceManager.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Agregar nuevo"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(37, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Número total de elementos"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(ComponentResourceManager.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Eliminar"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(ComponentResourceManager.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Mover primero"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(ComponentResourceManager.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Mover anterior"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Posición"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Posición actual"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(ComponentResourceManager.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Mover siguiente"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(ComponentResourceManager.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Mover último"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'VIDEO_METRIKSBindingNavigatorSaveItem
        '
        Me.VIDEO_METRIKSBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VIDEO_METRIKSBindingNavigatorSaveItem.Image = CType(ComponentResourceManager.GetObject("VIDEO_METRIKSBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.VIDEO_METRIKSBindingNavigatorSaveItem.Name = "VIDEO_METRIKSBindingNavigatorSaveItem"
        Me.VIDEO_METRIKSBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)
        Me.VIDEO_METRIKSBindingNavigatorSaveItem.Text = "Guardar datos"
        '
        'IdTextBox
        '
        Me.IdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_METRIKSBindingSource, "Id", True))
        Me.IdTextBox.Enabled = False
        Me.IdTextBox.Location = New System.Drawing.Point(75, 31)
        Me.IdTextBox.Name = "IdTextBox"
        Me.IdTextBox.Size = New System.Drawing.Size(200, 20)
        Me.IdTextBox.TabIndex = 2
        '
        'VideoTextBox
        '
        Me.VideoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_METRIKSBindingSource, "video", True))
        Me.VideoTextBox.Location = New System.Drawing.Point(75, 57)
        Me.VideoTextBox.Name = "VideoTextBox"
        Me.VideoTextBox.Size = New System.Drawing.Size(200, 20)
        Me.VideoTextBox.TabIndex = 4
        '
        'CompanyTextBox
        '
        Me.CompanyTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_METRIKSBindingSource, "company", True))
        Me.CompanyTextBox.Location = New System.Drawing.Point(75, 83)
        Me.CompanyTextBox.Name = "CompanyTextBox"
        Me.CompanyTextBox.Size = New System.Drawing.Size(200, 20)
        Me.CompanyTextBox.TabIndex = 6
        '
        'ProyectTextBox
        '
        Me.ProyectTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_METRIKSBindingSource, "proyect", True))
        Me.ProyectTextBox.Location = New System.Drawing.Point(75, 109)
        Me.ProyectTextBox.Name = "ProyectTextBox"
        Me.ProyectTextBox.Size = New System.Drawing.Size(200, 20)
        Me.ProyectTextBox.TabIndex = 8
        '
        'ReferenceTextBox
        '
        Me.ReferenceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_METRIKSBindingSource, "reference", True))
        Me.ReferenceTextBox.Location = New System.Drawing.Point(75, 135)
        Me.ReferenceTextBox.Name = "ReferenceTextBox"
        Me.ReferenceTextBox.Size = New System.Drawing.Size(200, 20)
        Me.ReferenceTextBox.TabIndex = 10
        '
        'Fec_iniDateTimePicker
        '
        Me.Fec_iniDateTimePicker.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.Fec_iniDateTimePicker.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.VIDEO_METRIKSBindingSource, "fec_ini", True))
        Me.Fec_iniDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Fec_iniDateTimePicker.Location = New System.Drawing.Point(75, 161)
        Me.Fec_iniDateTimePicker.Name = "Fec_iniDateTimePicker"
        Me.Fec_iniDateTimePicker.Size = New System.Drawing.Size(200, 20)
        Me.Fec_iniDateTimePicker.TabIndex = 12
        '
        'Fec_finDateTimePicker
        '
        Me.Fec_finDateTimePicker.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.Fec_finDateTimePicker.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.VIDEO_METRIKSBindingSource, "fec_fin", True))
        Me.Fec_finDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Fec_finDateTimePicker.Location = New System.Drawing.Point(75, 187)
        Me.Fec_finDateTimePicker.Name = "Fec_finDateTimePicker"
        Me.Fec_finDateTimePicker.Size = New System.Drawing.Size(200, 20)
        Me.Fec_finDateTimePicker.TabIndex = 14
        '
        'Video_rutaTextBox
        '
        Me.Video_rutaTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_METRIKSBindingSource, "video_ruta", True))
        Me.Video_rutaTextBox.Location = New System.Drawing.Point(75, 213)
        Me.Video_rutaTextBox.Name = "Video_rutaTextBox"
        Me.Video_rutaTextBox.Size = New System.Drawing.Size(200, 20)
        Me.Video_rutaTextBox.TabIndex = 16
        '
        'projects
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(282, 243)
        Me.Controls.Add(IdLabel)
        Me.Controls.Add(Me.IdTextBox)
        Me.Controls.Add(VideoLabel)
        Me.Controls.Add(Me.VideoTextBox)
        Me.Controls.Add(CompanyLabel)
        Me.Controls.Add(Me.CompanyTextBox)
        Me.Controls.Add(ProyectLabel)
        Me.Controls.Add(Me.ProyectTextBox)
        Me.Controls.Add(ReferenceLabel)
        Me.Controls.Add(Me.ReferenceTextBox)
        Me.Controls.Add(Fec_iniLabel)
        Me.Controls.Add(Me.Fec_iniDateTimePicker)
        Me.Controls.Add(Fec_finLabel)
        Me.Controls.Add(Me.Fec_finDateTimePicker)
        Me.Controls.Add(Video_rutaLabel)
        Me.Controls.Add(Me.Video_rutaTextBox)
        Me.Controls.Add(Me.VIDEO_METRIKSBindingNavigator)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "projects"
        Me.Opacity = 0.85
        Me.Text = "Projects"
        CType(Me.DordaTroDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VIDEO_METRIKSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VIDEO_METRIKSBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VIDEO_METRIKSBindingNavigator.ResumeLayout(False)
        Me.VIDEO_METRIKSBindingNavigator.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DordaTroDataSet1 As VideoMetriks.DordaTroDataSet1
    Friend WithEvents VIDEO_METRIKSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents VIDEO_METRIKSTableAdapter As VideoMetriks.DordaTroDataSet1TableAdapters.VIDEO_METRIKSTableAdapter
    Friend WithEvents TableAdapterManager As VideoMetriks.DordaTroDataSet1TableAdapters.TableAdapterManager
    Friend WithEvents VIDEO_METRIKSBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VIDEO_METRIKSBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VideoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CompanyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProyectTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Fec_iniDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Fec_finDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Video_rutaTextBox As System.Windows.Forms.TextBox
End Class
