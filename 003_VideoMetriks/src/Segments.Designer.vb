<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Segments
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
        Me.components = New System.ComponentModel.Container()
        Dim Video_segmentLabel As System.Windows.Forms.Label
        Dim Ini_secLabel As System.Windows.Forms.Label
        Dim Fin_secLabel As System.Windows.Forms.Label
        Dim Name_segmentLabel As System.Windows.Forms.Label
        Dim Id_segmentLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Segments))
        Me.VIDEO_SEGMENTSBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton()
        Me.VIDEO_SEGMENTSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DordaTroDataSet = New VideoMetriks.DordaTroDataSet()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.VIDEO_SEGMENTSBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.VIDEO_SEGMENTSTableAdapter = New VideoMetriks.DordaTroDataSetTableAdapters.VIDEO_SEGMENTSTableAdapter()
        Me.TableAdapterManager = New VideoMetriks.DordaTroDataSetTableAdapters.TableAdapterManager()
        Me.PlayerPrev = New AxWMPLib.AxWindowsMediaPlayer()
        Me.Id_segmentTextBox = New System.Windows.Forms.TextBox()
        Me.Name_segmentTextBox = New System.Windows.Forms.TextBox()
        Me.Fin_secTextBox = New System.Windows.Forms.TextBox()
        Me.Video_segmentTextBox = New System.Windows.Forms.TextBox()
        Me.Ini_secTextBox = New System.Windows.Forms.TextBox()
        Me.btnSetIni = New System.Windows.Forms.Button()
        Me.btnSetFin = New System.Windows.Forms.Button()
        Id_segmentLabel = New System.Windows.Forms.Label()
        Name_segmentLabel = New System.Windows.Forms.Label()
        Ini_secLabel = New System.Windows.Forms.Label()
        Fin_secLabel = New System.Windows.Forms.Label()
        Video_segmentLabel = New System.Windows.Forms.Label()
        CType(Me.VIDEO_SEGMENTSBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.VIDEO_SEGMENTSBindingNavigator.SuspendLayout()
        CType(Me.VIDEO_SEGMENTSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DordaTroDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PlayerPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Id_segmentLabel
        '
        Id_segmentLabel.AutoSize = True
        Id_segmentLabel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Id_segmentLabel.Location = New System.Drawing.Point(218, 273)
        Id_segmentLabel.Name = "Id_segmentLabel"
        Id_segmentLabel.Size = New System.Drawing.Size(62, 13)
        Id_segmentLabel.TabIndex = 14
        Id_segmentLabel.Text = "Id segment:"
        Id_segmentLabel.Visible = False
        '
        'Name_segmentLabel
        '
        Name_segmentLabel.AutoSize = True
        Name_segmentLabel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Name_segmentLabel.Location = New System.Drawing.Point(13, 273)
        Name_segmentLabel.Name = "Name_segmentLabel"
        Name_segmentLabel.Size = New System.Drawing.Size(83, 13)
        Name_segmentLabel.TabIndex = 16
        Name_segmentLabel.Text = "Name Segment:"
        '
        'Ini_secLabel
        '
        Ini_secLabel.AutoSize = True
        Ini_secLabel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Ini_secLabel.Location = New System.Drawing.Point(13, 299)
        Ini_secLabel.Name = "Ini_secLabel"
        Ini_secLabel.Size = New System.Drawing.Size(32, 13)
        Ini_secLabel.TabIndex = 18
        Ini_secLabel.Text = "Start:"
        '
        'Fin_secLabel
        '
        Fin_secLabel.AutoSize = True
        Fin_secLabel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Fin_secLabel.Location = New System.Drawing.Point(13, 325)
        Fin_secLabel.Name = "Fin_secLabel"
        Fin_secLabel.Size = New System.Drawing.Size(29, 13)
        Fin_secLabel.TabIndex = 20
        Fin_secLabel.Text = "End:"
        '
        'Video_segmentLabel
        '
        Video_segmentLabel.AutoSize = True
        Video_segmentLabel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Video_segmentLabel.Location = New System.Drawing.Point(13, 351)
        Video_segmentLabel.Name = "Video_segmentLabel"
        Video_segmentLabel.Size = New System.Drawing.Size(79, 13)
        Video_segmentLabel.TabIndex = 22
        Video_segmentLabel.Text = "video segment:"
        '
        'VIDEO_SEGMENTSBindingNavigator
        '
        Me.VIDEO_SEGMENTSBindingNavigator.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.VIDEO_SEGMENTSBindingNavigator.BindingSource = Me.VIDEO_SEGMENTSBindingSource
        Me.VIDEO_SEGMENTSBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.VIDEO_SEGMENTSBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.VIDEO_SEGMENTSBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.VIDEO_SEGMENTSBindingNavigatorSaveItem})
        Me.VIDEO_SEGMENTSBindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.VIDEO_SEGMENTSBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.VIDEO_SEGMENTSBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.VIDEO_SEGMENTSBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.VIDEO_SEGMENTSBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.VIDEO_SEGMENTSBindingNavigator.Name = "VIDEO_SEGMENTSBindingNavigator"
        Me.VIDEO_SEGMENTSBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.VIDEO_SEGMENTSBindingNavigator.Size = New System.Drawing.Size(324, 25)
        Me.VIDEO_SEGMENTSBindingNavigator.TabIndex = 0
        Me.VIDEO_SEGMENTSBindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Agregar nuevo"
        '
        'VIDEO_SEGMENTSBindingSource
        '
        Me.VIDEO_SEGMENTSBindingSource.DataMember = "VIDEO_SEGMENTS"
        Me.VIDEO_SEGMENTSBindingSource.DataSource = Me.DordaTroDataSet
        '
        'DordaTroDataSet
        '
        Me.DordaTroDataSet.DataSetName = "DordaTroDataSet"
        Me.DordaTroDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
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
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Eliminar"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Mover primero"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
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
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Mover siguiente"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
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
        'VIDEO_SEGMENTSBindingNavigatorSaveItem
        '
        Me.VIDEO_SEGMENTSBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VIDEO_SEGMENTSBindingNavigatorSaveItem.Image = CType(resources.GetObject("VIDEO_SEGMENTSBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.VIDEO_SEGMENTSBindingNavigatorSaveItem.Name = "VIDEO_SEGMENTSBindingNavigatorSaveItem"
        Me.VIDEO_SEGMENTSBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)
        Me.VIDEO_SEGMENTSBindingNavigatorSaveItem.Text = "Guardar datos"
        '
        'Button1
        '
        Me.Button1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button1.Location = New System.Drawing.Point(12, 378)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button2.Location = New System.Drawing.Point(201, 348)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(103, 23)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "Use current video"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'VIDEO_SEGMENTSTableAdapter
        '
        Me.VIDEO_SEGMENTSTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.UpdateOrder = VideoMetriks.DordaTroDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        Me.TableAdapterManager.VIDEO_SEGMENTSTableAdapter = Me.VIDEO_SEGMENTSTableAdapter
        '
        'PlayerPrev
        '
        Me.PlayerPrev.Enabled = True
        Me.PlayerPrev.Location = New System.Drawing.Point(16, 38)
        Me.PlayerPrev.Name = "PlayerPrev"
        Me.PlayerPrev.OcxState = CType(resources.GetObject("PlayerPrev.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PlayerPrev.Size = New System.Drawing.Size(284, 219)
        Me.PlayerPrev.TabIndex = 14
        '
        'Id_segmentTextBox
        '
        Me.Id_segmentTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_SEGMENTSBindingSource, "Id_segment", True))
        Me.Id_segmentTextBox.Location = New System.Drawing.Point(249, 296)
        Me.Id_segmentTextBox.Name = "Id_segmentTextBox"
        Me.Id_segmentTextBox.Size = New System.Drawing.Size(68, 20)
        Me.Id_segmentTextBox.TabIndex = 15
        Me.Id_segmentTextBox.Visible = False
        '
        'Name_segmentTextBox
        '
        Me.Name_segmentTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_SEGMENTSBindingSource, "name_segment", True))
        Me.Name_segmentTextBox.Location = New System.Drawing.Point(98, 270)
        Me.Name_segmentTextBox.Name = "Name_segmentTextBox"
        Me.Name_segmentTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Name_segmentTextBox.TabIndex = 17
        '
        'Fin_secTextBox
        '
        Me.Fin_secTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_SEGMENTSBindingSource, "fin_sec", True))
        Me.Fin_secTextBox.Location = New System.Drawing.Point(98, 322)
        Me.Fin_secTextBox.Name = "Fin_secTextBox"
        Me.Fin_secTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Fin_secTextBox.TabIndex = 21
        '
        'Video_segmentTextBox
        '
        Me.Video_segmentTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_SEGMENTSBindingSource, "video_segment", True))
        Me.Video_segmentTextBox.Location = New System.Drawing.Point(98, 348)
        Me.Video_segmentTextBox.Name = "Video_segmentTextBox"
        Me.Video_segmentTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Video_segmentTextBox.TabIndex = 23
        '
        'Ini_secTextBox
        '
        Me.Ini_secTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.VIDEO_SEGMENTSBindingSource, "ini_sec", True))
        Me.Ini_secTextBox.Location = New System.Drawing.Point(98, 296)
        Me.Ini_secTextBox.Name = "Ini_secTextBox"
        Me.Ini_secTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Ini_secTextBox.TabIndex = 19
        '
        'btnSetIni
        '
        Me.btnSetIni.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSetIni.Location = New System.Drawing.Point(204, 296)
        Me.btnSetIni.Name = "btnSetIni"
        Me.btnSetIni.Size = New System.Drawing.Size(40, 20)
        Me.btnSetIni.TabIndex = 24
        Me.btnSetIni.Text = "Set"
        Me.btnSetIni.UseVisualStyleBackColor = True
        '
        'btnSetFin
        '
        Me.btnSetFin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSetFin.Location = New System.Drawing.Point(205, 319)
        Me.btnSetFin.Name = "btnSetFin"
        Me.btnSetFin.Size = New System.Drawing.Size(40, 20)
        Me.btnSetFin.TabIndex = 25
        Me.btnSetFin.Text = "Set"
        Me.btnSetFin.UseVisualStyleBackColor = True
        '
        'Segments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(324, 407)
        Me.Controls.Add(Me.btnSetFin)
        Me.Controls.Add(Me.btnSetIni)
        Me.Controls.Add(Id_segmentLabel)
        Me.Controls.Add(Me.Id_segmentTextBox)
        Me.Controls.Add(Name_segmentLabel)
        Me.Controls.Add(Me.Name_segmentTextBox)
        Me.Controls.Add(Ini_secLabel)
        Me.Controls.Add(Me.Ini_secTextBox)
        Me.Controls.Add(Fin_secLabel)
        Me.Controls.Add(Me.Fin_secTextBox)
        Me.Controls.Add(Video_segmentLabel)
        Me.Controls.Add(Me.Video_segmentTextBox)
        Me.Controls.Add(Me.PlayerPrev)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.VIDEO_SEGMENTSBindingNavigator)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Segments"
        Me.Text = "Segments"
        CType(Me.VIDEO_SEGMENTSBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VIDEO_SEGMENTSBindingNavigator.ResumeLayout(False)
        Me.VIDEO_SEGMENTSBindingNavigator.PerformLayout()
        CType(Me.VIDEO_SEGMENTSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DordaTroDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PlayerPrev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DordaTroDataSet As VideoMetriks.DordaTroDataSet
    Friend WithEvents VIDEO_SEGMENTSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents VIDEO_SEGMENTSTableAdapter As VideoMetriks.DordaTroDataSetTableAdapters.VIDEO_SEGMENTSTableAdapter
    Friend WithEvents TableAdapterManager As VideoMetriks.DordaTroDataSetTableAdapters.TableAdapterManager
    Friend WithEvents VIDEO_SEGMENTSBindingNavigator As System.Windows.Forms.BindingNavigator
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
    Friend WithEvents VIDEO_SEGMENTSBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PlayerPrev As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Id_segmentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Name_segmentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Fin_secTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Video_segmentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Ini_secTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSetIni As System.Windows.Forms.Button
    Friend WithEvents btnSetFin As System.Windows.Forms.Button
End Class
