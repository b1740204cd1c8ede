<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Melvovo
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.EsquemaBDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionaLaBDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesaElEsquemaDeLaBDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComplementaElEsquemaDeLaBDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneraciónDeActualizadoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizadorUnitarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizadorTabularToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EsquemaBDToolStripMenuItem, Me.GeneraciónDeActualizadoresToolStripMenuItem, Me.AyudaToolStripMenuItem, Me.SalidaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(659, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EsquemaBDToolStripMenuItem
        '
        Me.EsquemaBDToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionaLaBDToolStripMenuItem, Me.ProcesaElEsquemaDeLaBDToolStripMenuItem, Me.ComplementaElEsquemaDeLaBDToolStripMenuItem})
        Me.EsquemaBDToolStripMenuItem.Name = "EsquemaBDToolStripMenuItem"
        Me.EsquemaBDToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.EsquemaBDToolStripMenuItem.Text = "Esquema BD"
        '
        'SeleccionaLaBDToolStripMenuItem
        '
        Me.SeleccionaLaBDToolStripMenuItem.Name = "SeleccionaLaBDToolStripMenuItem"
        Me.SeleccionaLaBDToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.SeleccionaLaBDToolStripMenuItem.Text = "Selecciona la BD"
        '
        'ProcesaElEsquemaDeLaBDToolStripMenuItem
        '
        Me.ProcesaElEsquemaDeLaBDToolStripMenuItem.Name = "ProcesaElEsquemaDeLaBDToolStripMenuItem"
        Me.ProcesaElEsquemaDeLaBDToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.ProcesaElEsquemaDeLaBDToolStripMenuItem.Text = "Procesa el esquema de la BD"
        '
        'ComplementaElEsquemaDeLaBDToolStripMenuItem
        '
        Me.ComplementaElEsquemaDeLaBDToolStripMenuItem.Name = "ComplementaElEsquemaDeLaBDToolStripMenuItem"
        Me.ComplementaElEsquemaDeLaBDToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.ComplementaElEsquemaDeLaBDToolStripMenuItem.Text = "Complementa el esquema de la BD"
        '
        'GeneraciónDeActualizadoresToolStripMenuItem
        '
        Me.GeneraciónDeActualizadoresToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualizadorUnitarioToolStripMenuItem, Me.ActualizadorTabularToolStripMenuItem})
        Me.GeneraciónDeActualizadoresToolStripMenuItem.Name = "GeneraciónDeActualizadoresToolStripMenuItem"
        Me.GeneraciónDeActualizadoresToolStripMenuItem.Size = New System.Drawing.Size(161, 20)
        Me.GeneraciónDeActualizadoresToolStripMenuItem.Text = "Generación de Actualizadores"
        '
        'ActualizadorUnitarioToolStripMenuItem
        '
        Me.ActualizadorUnitarioToolStripMenuItem.Name = "ActualizadorUnitarioToolStripMenuItem"
        Me.ActualizadorUnitarioToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ActualizadorUnitarioToolStripMenuItem.Text = "Actualizador Unitario"
        '
        'ActualizadorTabularToolStripMenuItem
        '
        Me.ActualizadorTabularToolStripMenuItem.Name = "ActualizadorTabularToolStripMenuItem"
        Me.ActualizadorTabularToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ActualizadorTabularToolStripMenuItem.Text = "Actualizador Tabular"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(24, 20)
        Me.AyudaToolStripMenuItem.Text = "?"
        '
        'SalidaToolStripMenuItem
        '
        Me.SalidaToolStripMenuItem.Name = "SalidaToolStripMenuItem"
        Me.SalidaToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.SalidaToolStripMenuItem.Text = "Salida"
        '
        'Melvovo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondoLogo
        Me.ClientSize = New System.Drawing.Size(659, 632)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Melvovo"
        Me.Text = "Generación de Objetos de Software"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EsquemaBDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeneraciónDeActualizadoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualizadorUnitarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualizadorTabularToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AyudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeleccionaLaBDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcesaElEsquemaDeLaBDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComplementaElEsquemaDeLaBDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
