Partial Class frmIntercambiarTA
    Inherits AbstractForm

    Friend WithEvents lblC12 As System.Windows.Forms.Label
    Friend WithEvents lblM12 As System.Windows.Forms.Label
    Friend WithEvents lblMID12 As System.Windows.Forms.Label
    Friend WithEvents lblMIC12 As System.Windows.Forms.Label
    Friend WithEvents lblMIM12 As System.Windows.Forms.Label
    Friend WithEvents tlpMenu13 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu13 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu13 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu13 As System.Windows.Forms.Label
    Friend WithEvents lblD13 As System.Windows.Forms.Label
    Friend WithEvents lblC13 As System.Windows.Forms.Label
    Friend WithEvents lblM13 As System.Windows.Forms.Label
    Friend WithEvents lblMID13 As System.Windows.Forms.Label
    Friend WithEvents lblMIC13 As System.Windows.Forms.Label
    Friend WithEvents lblMIM13 As System.Windows.Forms.Label
    Friend WithEvents tlpMenu14 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroMenu14 As System.Windows.Forms.Label
    Friend WithEvents lblKilocaloriasMenu14 As System.Windows.Forms.Label
    Friend WithEvents lblPlatillosMenu14 As System.Windows.Forms.Label
    Friend WithEvents lblD14 As System.Windows.Forms.Label
    Friend WithEvents lblC14 As System.Windows.Forms.Label
    Friend WithEvents lblM14 As System.Windows.Forms.Label
    Friend WithEvents lblMID14 As System.Windows.Forms.Label
    Friend WithEvents lblMIC14 As System.Windows.Forms.Label
    Friend WithEvents lblMIM14 As System.Windows.Forms.Label

End Class
