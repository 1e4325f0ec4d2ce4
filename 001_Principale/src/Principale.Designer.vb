Partial Class Principale
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ClientiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiFatturazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClientiToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaFornitoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaDipendentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaRappresentantiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProdottiToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaTessereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneCardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RubricaTelefonicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScadenzarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InviaEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalendarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchedaAttivitàToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.StrategieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StrategiaAcquistiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StrategiaVenditeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StrategiaOfferteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VetrinaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpzioniStrategieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.CaricoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaricoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpostamentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RicercaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.RicercaOnLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CercaNellaReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SincronizzaReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.StoricoMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatisticheMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InserisciMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InventarioMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdinazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovaOrdinazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaOrdinazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaOrdinazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaOrdinazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.MerceOrdinataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FatturazioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.DDTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmettiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.NumerazioniDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrimaNotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem47 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem48 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem49 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElencoUtentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem51 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem52 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem53 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiInterniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpzioniDiStampaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatiInterniToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatiEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatiFattureDDTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MisureToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoPagamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArtIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AliquoteIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsportaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ServerClientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssistenzaRemotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.SfondoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PredefinitoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonalizzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.AggiornamentoSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem54 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem55 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem56 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem57 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InserisciCodiceValiditàToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AttivazioneModuliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllarmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FattureINS = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBoxPassMySql = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBoxUserMySql = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBoxDataBaseMySql = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBoxDominioMySql = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBoxLocal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBoxROL = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TextModuliN = New System.Windows.Forms.TextBox()
        Me.TextModuli = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.IVA2021 = New System.Windows.Forms.TextBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.VARIVA2 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.VARIVA1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.IVA2123 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBoxNMaxFatture = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBoxNegozioFatture = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBoxCircuitoFatture = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxPassFatture = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBoxUserFatture = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBoxDataBaseFatture = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBoxDominioFatture = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBoxFOL = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.CaricoINS = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.OrdinazioneINS = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBoxPermesso = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.IVA4 = New System.Windows.Forms.TextBox()
        Me.IVA3 = New System.Windows.Forms.TextBox()
        Me.IVA2 = New System.Windows.Forms.TextBox()
        Me.IVA1 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextSchedaCli = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBoxSMS = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker5 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker6 = New System.ComponentModel.BackgroundWorker()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.SERIALC = New System.Windows.Forms.TextBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxMarketing = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBoxDEMO = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.BoxTessereFidelity = New System.Windows.Forms.TextBox()
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.BackgroundImage = CType(resources.GetObject("MenuStrip.BackgroundImage"), System.Drawing.Image)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientiToolStripMenuItem, Me.MerceToolStripMenuItem, Me.MagazzinoToolStripMenuItem, Me.OrdinazioniToolStripMenuItem, Me.FatturazioneToolStripMenuItem1, Me.ToolStripMenuItem46, Me.DatiInterniToolStripMenuItem, Me.ToolStripMenuItem54, Me.ClockToolStripMenuItem, Me.AllarmToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(1685, 35)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'ClientiToolStripMenuItem
        '
        Me.ClientiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatiFatturazioneToolStripMenuItem, Me.ToolStripSeparator3, Me.ClientiToolStripMenuItem1, Me.AnagraficaFornitoriToolStripMenuItem, Me.AnagraficaDipendentiToolStripMenuItem, Me.AnagraficaRappresentantiToolStripMenuItem, Me.ToolStripSeparator2, Me.ProdottiToolStripMenuItem1, Me.ToolStripSeparator10, Me.SMSToolStripMenuItem, Me.RubricaTelefonicaToolStripMenuItem, Me.ScadenzarioToolStripMenuItem, Me.InviaEmailToolStripMenuItem, Me.CalendarioToolStripMenuItem, Me.ToolStripSeparator4, Me.ExitToolStripMenuItem})
        Me.ClientiToolStripMenuItem.Enabled = False
        Me.ClientiToolStripMenuItem.Image = CType(resources.GetObject("ClientiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClientiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ClientiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ClientiToolStripMenuItem.Name = "ClientiToolStripMenuItem"
        Me.ClientiToolStripMenuItem.Size = New System.Drawing.Size(104, 31)
        Me.ClientiToolStripMenuItem.Text = "&Gestione"
        '
        'DatiFatturazioneToolStripMenuItem
        '
        Me.DatiFatturazioneToolStripMenuItem.Image = CType(resources.GetObject("DatiFatturazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatiFatturazioneToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiFatturazioneToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DatiFatturazioneToolStripMenuItem.Name = "DatiFatturazioneToolStripMenuItem"
        Me.DatiFatturazioneToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.DatiFatturazioneToolStripMenuItem.Text = "Dati Societari"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(258, 6)
        '
        'ClientiToolStripMenuItem1
        '
        Me.ClientiToolStripMenuItem1.Image = CType(resources.GetObject("ClientiToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ClientiToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ClientiToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.ClientiToolStripMenuItem1.Name = "ClientiToolStripMenuItem1"
        Me.ClientiToolStripMenuItem1.Size = New System.Drawing.Size(261, 32)
        Me.ClientiToolStripMenuItem1.Text = "Anagrafica Clienti"
        '
        'AnagraficaFornitoriToolStripMenuItem
        '
        Me.AnagraficaFornitoriToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaFornitoriToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaFornitoriToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaFornitoriToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.AnagraficaFornitoriToolStripMenuItem.Name = "AnagraficaFornitoriToolStripMenuItem"
        Me.AnagraficaFornitoriToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.AnagraficaFornitoriToolStripMenuItem.Text = "Anagrafica Fornitori"
        '
        'AnagraficaDipendentiToolStripMenuItem
        '
        Me.AnagraficaDipendentiToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaDipendentiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaDipendentiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaDipendentiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.AnagraficaDipendentiToolStripMenuItem.Name = "AnagraficaDipendentiToolStripMenuItem"
        Me.AnagraficaDipendentiToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.AnagraficaDipendentiToolStripMenuItem.Text = "Anagrafica Dipendenti"
        '
        'AnagraficaRappresentantiToolStripMenuItem
        '
        Me.AnagraficaRappresentantiToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaRappresentantiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaRappresentantiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaRappresentantiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.AnagraficaRappresentantiToolStripMenuItem.Name = "AnagraficaRappresentantiToolStripMenuItem"
        Me.AnagraficaRappresentantiToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.AnagraficaRappresentantiToolStripMenuItem.Text = "Anagrafica Rappresentanti"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(258, 6)
        '
        'ProdottiToolStripMenuItem1
        '
        Me.ProdottiToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnagraficaTessereToolStripMenuItem, Me.GestioneCardToolStripMenuItem})
        Me.ProdottiToolStripMenuItem1.Image = CType(resources.GetObject("ProdottiToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ProdottiToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProdottiToolStripMenuItem1.Name = "ProdottiToolStripMenuItem1"
        Me.ProdottiToolStripMenuItem1.Size = New System.Drawing.Size(261, 32)
        Me.ProdottiToolStripMenuItem1.Text = "Tessere Fidelity"
        '
        'AnagraficaTessereToolStripMenuItem
        '
        Me.AnagraficaTessereToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaTessereToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaTessereToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaTessereToolStripMenuItem.Name = "AnagraficaTessereToolStripMenuItem"
        Me.AnagraficaTessereToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.AnagraficaTessereToolStripMenuItem.Text = "Anagrafica Tessere"
        '
        'GestioneCardToolStripMenuItem
        '
        Me.GestioneCardToolStripMenuItem.Image = CType(resources.GetObject("GestioneCardToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GestioneCardToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GestioneCardToolStripMenuItem.Name = "GestioneCardToolStripMenuItem"
        Me.GestioneCardToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.GestioneCardToolStripMenuItem.Text = "Gestione Tessere"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(258, 6)
        '
        'SMSToolStripMenuItem
        '
        Me.SMSToolStripMenuItem.Image = CType(resources.GetObject("SMSToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SMSToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SMSToolStripMenuItem.Name = "SMSToolStripMenuItem"
        Me.SMSToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.SMSToolStripMenuItem.Text = "Invio SMS"
        '
        'RubricaTelefonicaToolStripMenuItem
        '
        Me.RubricaTelefonicaToolStripMenuItem.Image = CType(resources.GetObject("RubricaTelefonicaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RubricaTelefonicaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RubricaTelefonicaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.RubricaTelefonicaToolStripMenuItem.Name = "RubricaTelefonicaToolStripMenuItem"
        Me.RubricaTelefonicaToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.RubricaTelefonicaToolStripMenuItem.Text = "Rubrica Telefonica"
        '
        'ScadenzarioToolStripMenuItem
        '
        Me.ScadenzarioToolStripMenuItem.Image = CType(resources.GetObject("ScadenzarioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ScadenzarioToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ScadenzarioToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ScadenzarioToolStripMenuItem.Name = "ScadenzarioToolStripMenuItem"
        Me.ScadenzarioToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.ScadenzarioToolStripMenuItem.Text = "Scadenzario"
        '
        'InviaEmailToolStripMenuItem
        '
        Me.InviaEmailToolStripMenuItem.Image = CType(resources.GetObject("InviaEmailToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InviaEmailToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InviaEmailToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.InviaEmailToolStripMenuItem.Name = "InviaEmailToolStripMenuItem"
        Me.InviaEmailToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.InviaEmailToolStripMenuItem.Text = "Invia e-mail"
        '
        'CalendarioToolStripMenuItem
        '
        Me.CalendarioToolStripMenuItem.Image = CType(resources.GetObject("CalendarioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalendarioToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CalendarioToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.CalendarioToolStripMenuItem.Name = "CalendarioToolStripMenuItem"
        Me.CalendarioToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.CalendarioToolStripMenuItem.Text = "Calendario"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(258, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExitToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(261, 32)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'MerceToolStripMenuItem
        '
        Me.MerceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SchedaAttivitàToolStripMenuItem, Me.ToolStripMenuItem6, Me.ToolStripSeparator11, Me.StrategieToolStripMenuItem, Me.ToolStripSeparator20, Me.CaricoToolStripMenuItem, Me.ModificaMerceToolStripMenuItem, Me.ScaricoToolStripMenuItem, Me.SpostamentiToolStripMenuItem, Me.RicercaToolStripMenuItem, Me.ToolStripSeparator17, Me.RicercaOnLineToolStripMenuItem, Me.ToolStripSeparator14, Me.StoricoMerceToolStripMenuItem, Me.StatisticheMerceToolStripMenuItem})
        Me.MerceToolStripMenuItem.Enabled = False
        Me.MerceToolStripMenuItem.Image = CType(resources.GetObject("MerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MerceToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MerceToolStripMenuItem.Name = "MerceToolStripMenuItem"
        Me.MerceToolStripMenuItem.Size = New System.Drawing.Size(87, 31)
        Me.MerceToolStripMenuItem.Text = "&Merce"
        '
        'SchedaAttivitàToolStripMenuItem
        '
        Me.SchedaAttivitàToolStripMenuItem.Image = CType(resources.GetObject("SchedaAttivitàToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SchedaAttivitàToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SchedaAttivitàToolStripMenuItem.Name = "SchedaAttivitàToolStripMenuItem"
        Me.SchedaAttivitàToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.SchedaAttivitàToolStripMenuItem.Text = "Vendita"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = CType(resources.GetObject("ToolStripMenuItem6.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(247, 36)
        Me.ToolStripMenuItem6.Text = "Situazioni Vendite"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(244, 6)
        '
        'StrategieToolStripMenuItem
        '
        Me.StrategieToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem7, Me.StrategiaAcquistiToolStripMenuItem, Me.StrategiaVenditeToolStripMenuItem, Me.StrategiaOfferteToolStripMenuItem, Me.VetrinaToolStripMenuItem, Me.ToolStripSeparator21, Me.OpzioniStrategieToolStripMenuItem})
        Me.StrategieToolStripMenuItem.Image = CType(resources.GetObject("StrategieToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StrategieToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StrategieToolStripMenuItem.Name = "StrategieToolStripMenuItem"
        Me.StrategieToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.StrategieToolStripMenuItem.Text = "Strategie di Marketing"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(235, 34)
        Me.ToolStripMenuItem7.Text = "Statistiche Marketing"
        '
        'StrategiaAcquistiToolStripMenuItem
        '
        Me.StrategiaAcquistiToolStripMenuItem.Image = CType(resources.GetObject("StrategiaAcquistiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StrategiaAcquistiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StrategiaAcquistiToolStripMenuItem.Name = "StrategiaAcquistiToolStripMenuItem"
        Me.StrategiaAcquistiToolStripMenuItem.Size = New System.Drawing.Size(235, 34)
        Me.StrategiaAcquistiToolStripMenuItem.Text = "Strategia Acquisti"
        '
        'StrategiaVenditeToolStripMenuItem
        '
        Me.StrategiaVenditeToolStripMenuItem.Image = CType(resources.GetObject("StrategiaVenditeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StrategiaVenditeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StrategiaVenditeToolStripMenuItem.Name = "StrategiaVenditeToolStripMenuItem"
        Me.StrategiaVenditeToolStripMenuItem.Size = New System.Drawing.Size(235, 34)
        Me.StrategiaVenditeToolStripMenuItem.Text = "Strategia Vendite"
        Me.StrategiaVenditeToolStripMenuItem.Visible = False
        '
        'StrategiaOfferteToolStripMenuItem
        '
        Me.StrategiaOfferteToolStripMenuItem.Image = CType(resources.GetObject("StrategiaOfferteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StrategiaOfferteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StrategiaOfferteToolStripMenuItem.Name = "StrategiaOfferteToolStripMenuItem"
        Me.StrategiaOfferteToolStripMenuItem.Size = New System.Drawing.Size(235, 34)
        Me.StrategiaOfferteToolStripMenuItem.Text = "Strategia Offerte"
        Me.StrategiaOfferteToolStripMenuItem.Visible = False
        '
        'VetrinaToolStripMenuItem
        '
        Me.VetrinaToolStripMenuItem.Image = CType(resources.GetObject("VetrinaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VetrinaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VetrinaToolStripMenuItem.Name = "VetrinaToolStripMenuItem"
        Me.VetrinaToolStripMenuItem.Size = New System.Drawing.Size(235, 34)
        Me.VetrinaToolStripMenuItem.Text = "Composizione Vetrina"
        Me.VetrinaToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(232, 6)
        Me.ToolStripSeparator21.Visible = False
        '
        'OpzioniStrategieToolStripMenuItem
        '
        Me.OpzioniStrategieToolStripMenuItem.Name = "OpzioniStrategieToolStripMenuItem"
        Me.OpzioniStrategieToolStripMenuItem.Size = New System.Drawing.Size(235, 34)
        Me.OpzioniStrategieToolStripMenuItem.Text = "Opzioni Strategie"
        Me.OpzioniStrategieToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(244, 6)
        '
        'CaricoToolStripMenuItem
        '
        Me.CaricoToolStripMenuItem.Image = CType(resources.GetObject("CaricoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CaricoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CaricoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.CaricoToolStripMenuItem.Name = "CaricoToolStripMenuItem"
        Me.CaricoToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.CaricoToolStripMenuItem.Text = "Carico Merce"
        '
        'ModificaMerceToolStripMenuItem
        '
        Me.ModificaMerceToolStripMenuItem.Image = CType(resources.GetObject("ModificaMerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificaMerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ModificaMerceToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ModificaMerceToolStripMenuItem.Name = "ModificaMerceToolStripMenuItem"
        Me.ModificaMerceToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.ModificaMerceToolStripMenuItem.Text = "Modifica Merce"
        '
        'ScaricoToolStripMenuItem
        '
        Me.ScaricoToolStripMenuItem.Image = CType(resources.GetObject("ScaricoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ScaricoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ScaricoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ScaricoToolStripMenuItem.Name = "ScaricoToolStripMenuItem"
        Me.ScaricoToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.ScaricoToolStripMenuItem.Text = "Scarico Merce"
        '
        'SpostamentiToolStripMenuItem
        '
        Me.SpostamentiToolStripMenuItem.Image = CType(resources.GetObject("SpostamentiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SpostamentiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SpostamentiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.SpostamentiToolStripMenuItem.Name = "SpostamentiToolStripMenuItem"
        Me.SpostamentiToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.SpostamentiToolStripMenuItem.Text = "Spostamento Merce"
        '
        'RicercaToolStripMenuItem
        '
        Me.RicercaToolStripMenuItem.Image = CType(resources.GetObject("RicercaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RicercaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RicercaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.RicercaToolStripMenuItem.Name = "RicercaToolStripMenuItem"
        Me.RicercaToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.RicercaToolStripMenuItem.Text = "Ricerca Merce"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(244, 6)
        '
        'RicercaOnLineToolStripMenuItem
        '
        Me.RicercaOnLineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelReteToolStripMenuItem, Me.CercaNellaReteToolStripMenuItem, Me.SincronizzaReteToolStripMenuItem})
        Me.RicercaOnLineToolStripMenuItem.Image = CType(resources.GetObject("RicercaOnLineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RicercaOnLineToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RicercaOnLineToolStripMenuItem.Name = "RicercaOnLineToolStripMenuItem"
        Me.RicercaOnLineToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.RicercaOnLineToolStripMenuItem.Text = "Ricerca On Line"
        '
        'SelReteToolStripMenuItem
        '
        Me.SelReteToolStripMenuItem.Image = CType(resources.GetObject("SelReteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SelReteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SelReteToolStripMenuItem.Name = "SelReteToolStripMenuItem"
        Me.SelReteToolStripMenuItem.Size = New System.Drawing.Size(197, 32)
        Me.SelReteToolStripMenuItem.Text = "Seleziona Rete"
        '
        'CercaNellaReteToolStripMenuItem
        '
        Me.CercaNellaReteToolStripMenuItem.Image = CType(resources.GetObject("CercaNellaReteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CercaNellaReteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CercaNellaReteToolStripMenuItem.Name = "CercaNellaReteToolStripMenuItem"
        Me.CercaNellaReteToolStripMenuItem.Size = New System.Drawing.Size(197, 32)
        Me.CercaNellaReteToolStripMenuItem.Text = "Cerca nella Rete"
        '
        'SincronizzaReteToolStripMenuItem
        '
        Me.SincronizzaReteToolStripMenuItem.Image = CType(resources.GetObject("SincronizzaReteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SincronizzaReteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SincronizzaReteToolStripMenuItem.Name = "SincronizzaReteToolStripMenuItem"
        Me.SincronizzaReteToolStripMenuItem.Size = New System.Drawing.Size(197, 32)
        Me.SincronizzaReteToolStripMenuItem.Text = "Sincronizza Rete"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(244, 6)
        '
        'StoricoMerceToolStripMenuItem
        '
        Me.StoricoMerceToolStripMenuItem.Image = CType(resources.GetObject("StoricoMerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StoricoMerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StoricoMerceToolStripMenuItem.Name = "StoricoMerceToolStripMenuItem"
        Me.StoricoMerceToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.StoricoMerceToolStripMenuItem.Text = "Storico Merce"
        '
        'StatisticheMerceToolStripMenuItem
        '
        Me.StatisticheMerceToolStripMenuItem.Image = CType(resources.GetObject("StatisticheMerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StatisticheMerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StatisticheMerceToolStripMenuItem.Name = "StatisticheMerceToolStripMenuItem"
        Me.StatisticheMerceToolStripMenuItem.Size = New System.Drawing.Size(247, 36)
        Me.StatisticheMerceToolStripMenuItem.Text = "Statistiche Merce"
        Me.StatisticheMerceToolStripMenuItem.Visible = False
        '
        'MagazzinoToolStripMenuItem
        '
        Me.MagazzinoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InserisciMagazzinoToolStripMenuItem, Me.ModificaMagazzinoToolStripMenuItem, Me.CancellaMagazzinoToolStripMenuItem, Me.InventarioMagazzinoToolStripMenuItem})
        Me.MagazzinoToolStripMenuItem.Enabled = False
        Me.MagazzinoToolStripMenuItem.Image = CType(resources.GetObject("MagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MagazzinoToolStripMenuItem.Name = "MagazzinoToolStripMenuItem"
        Me.MagazzinoToolStripMenuItem.Size = New System.Drawing.Size(119, 31)
        Me.MagazzinoToolStripMenuItem.Text = "M&agazzino"
        '
        'InserisciMagazzinoToolStripMenuItem
        '
        Me.InserisciMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("InserisciMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InserisciMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InserisciMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.InserisciMagazzinoToolStripMenuItem.Name = "InserisciMagazzinoToolStripMenuItem"
        Me.InserisciMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(226, 34)
        Me.InserisciMagazzinoToolStripMenuItem.Text = "Inserisci Magazzino"
        '
        'ModificaMagazzinoToolStripMenuItem
        '
        Me.ModificaMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("ModificaMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificaMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ModificaMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ModificaMagazzinoToolStripMenuItem.Name = "ModificaMagazzinoToolStripMenuItem"
        Me.ModificaMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(226, 34)
        Me.ModificaMagazzinoToolStripMenuItem.Text = "Modifica Magazzino"
        '
        'CancellaMagazzinoToolStripMenuItem
        '
        Me.CancellaMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("CancellaMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancellaMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CancellaMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.CancellaMagazzinoToolStripMenuItem.Name = "CancellaMagazzinoToolStripMenuItem"
        Me.CancellaMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(226, 34)
        Me.CancellaMagazzinoToolStripMenuItem.Text = "Cancella Magazzino"
        '
        'InventarioMagazzinoToolStripMenuItem
        '
        Me.InventarioMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("InventarioMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InventarioMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InventarioMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.InventarioMagazzinoToolStripMenuItem.Name = "InventarioMagazzinoToolStripMenuItem"
        Me.InventarioMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(226, 34)
        Me.InventarioMagazzinoToolStripMenuItem.Text = "Inventario"
        '
        'OrdinazioniToolStripMenuItem
        '
        Me.OrdinazioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuovaOrdinazioneToolStripMenuItem, Me.ModificaOrdinazioneToolStripMenuItem, Me.CancellaOrdinazioneToolStripMenuItem, Me.ListaOrdinazioniToolStripMenuItem, Me.ToolStripSeparator22, Me.MerceOrdinataToolStripMenuItem})
        Me.OrdinazioniToolStripMenuItem.Enabled = False
        Me.OrdinazioniToolStripMenuItem.Image = CType(resources.GetObject("OrdinazioniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OrdinazioniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OrdinazioniToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.OrdinazioniToolStripMenuItem.Name = "OrdinazioniToolStripMenuItem"
        Me.OrdinazioniToolStripMenuItem.Size = New System.Drawing.Size(121, 31)
        Me.OrdinazioniToolStripMenuItem.Text = "O&rdinazioni"
        '
        'NuovaOrdinazioneToolStripMenuItem
        '
        Me.NuovaOrdinazioneToolStripMenuItem.Image = CType(resources.GetObject("NuovaOrdinazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NuovaOrdinazioneToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NuovaOrdinazioneToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.NuovaOrdinazioneToolStripMenuItem.Name = "NuovaOrdinazioneToolStripMenuItem"
        Me.NuovaOrdinazioneToolStripMenuItem.Size = New System.Drawing.Size(237, 34)
        Me.NuovaOrdinazioneToolStripMenuItem.Text = "Nuova Ordinazione"
        '
        'ModificaOrdinazioneToolStripMenuItem
        '
        Me.ModificaOrdinazioneToolStripMenuItem.Image = CType(resources.GetObject("ModificaOrdinazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificaOrdinazioneToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ModificaOrdinazioneToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ModificaOrdinazioneToolStripMenuItem.Name = "ModificaOrdinazioneToolStripMenuItem"
        Me.ModificaOrdinazioneToolStripMenuItem.Size = New System.Drawing.Size(237, 34)
        Me.ModificaOrdinazioneToolStripMenuItem.Text = "Revisione Ordinazione"
        '
        'CancellaOrdinazioneToolStripMenuItem
        '
        Me.CancellaOrdinazioneToolStripMenuItem.Image = CType(resources.GetObject("CancellaOrdinazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancellaOrdinazioneToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CancellaOrdinazioneToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.CancellaOrdinazioneToolStripMenuItem.Name = "CancellaOrdinazioneToolStripMenuItem"
        Me.CancellaOrdinazioneToolStripMenuItem.Size = New System.Drawing.Size(237, 34)
        Me.CancellaOrdinazioneToolStripMenuItem.Text = "Cancella Ordinazione"
        '
        'ListaOrdinazioniToolStripMenuItem
        '
        Me.ListaOrdinazioniToolStripMenuItem.Image = CType(resources.GetObject("ListaOrdinazioniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ListaOrdinazioniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ListaOrdinazioniToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ListaOrdinazioniToolStripMenuItem.Name = "ListaOrdinazioniToolStripMenuItem"
        Me.ListaOrdinazioniToolStripMenuItem.Size = New System.Drawing.Size(237, 34)
        Me.ListaOrdinazioniToolStripMenuItem.Text = "Lista Ordinazioni"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(234, 6)
        '
        'MerceOrdinataToolStripMenuItem
        '
        Me.MerceOrdinataToolStripMenuItem.Image = CType(resources.GetObject("MerceOrdinataToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MerceOrdinataToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MerceOrdinataToolStripMenuItem.Name = "MerceOrdinataToolStripMenuItem"
        Me.MerceOrdinataToolStripMenuItem.Size = New System.Drawing.Size(237, 34)
        Me.MerceOrdinataToolStripMenuItem.Text = "Merce Ordinata"
        '
        'FatturazioneToolStripMenuItem1
        '
        Me.FatturazioneToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripSeparator7, Me.DDTToolStripMenuItem, Me.ToolStripSeparator19, Me.NumerazioniDateToolStripMenuItem, Me.ToolStripSeparator12, Me.PrimaNotaToolStripMenuItem})
        Me.FatturazioneToolStripMenuItem1.Enabled = False
        Me.FatturazioneToolStripMenuItem1.Image = CType(resources.GetObject("FatturazioneToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.FatturazioneToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FatturazioneToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.FatturazioneToolStripMenuItem1.Name = "FatturazioneToolStripMenuItem1"
        Me.FatturazioneToolStripMenuItem1.Size = New System.Drawing.Size(162, 31)
        Me.FatturazioneToolStripMenuItem1.Text = "&Fatturazione/DDT"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(212, 34)
        Me.ToolStripMenuItem1.Text = "Emetti Fattura"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(212, 34)
        Me.ToolStripMenuItem2.Text = "Modifica Fattura"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(212, 34)
        Me.ToolStripMenuItem3.Text = "Cancella Fattura"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(212, 34)
        Me.ToolStripMenuItem4.Text = "Lista Fatture"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(209, 6)
        '
        'DDTToolStripMenuItem
        '
        Me.DDTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmettiToolStripMenuItem, Me.ModificaToolStripMenuItem, Me.CancellaToolStripMenuItem, Me.ListaToolStripMenuItem})
        Me.DDTToolStripMenuItem.Image = CType(resources.GetObject("DDTToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DDTToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DDTToolStripMenuItem.Name = "DDTToolStripMenuItem"
        Me.DDTToolStripMenuItem.Size = New System.Drawing.Size(212, 34)
        Me.DDTToolStripMenuItem.Text = "DDT"
        '
        'EmettiToolStripMenuItem
        '
        Me.EmettiToolStripMenuItem.Image = CType(resources.GetObject("EmettiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EmettiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EmettiToolStripMenuItem.Name = "EmettiToolStripMenuItem"
        Me.EmettiToolStripMenuItem.Size = New System.Drawing.Size(144, 32)
        Me.EmettiToolStripMenuItem.Text = "Emetti"
        '
        'ModificaToolStripMenuItem
        '
        Me.ModificaToolStripMenuItem.Image = CType(resources.GetObject("ModificaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ModificaToolStripMenuItem.Name = "ModificaToolStripMenuItem"
        Me.ModificaToolStripMenuItem.Size = New System.Drawing.Size(144, 32)
        Me.ModificaToolStripMenuItem.Text = "Modifica"
        '
        'CancellaToolStripMenuItem
        '
        Me.CancellaToolStripMenuItem.Image = CType(resources.GetObject("CancellaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancellaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CancellaToolStripMenuItem.Name = "CancellaToolStripMenuItem"
        Me.CancellaToolStripMenuItem.Size = New System.Drawing.Size(144, 32)
        Me.CancellaToolStripMenuItem.Text = "Cancella"
        '
        'ListaToolStripMenuItem
        '
        Me.ListaToolStripMenuItem.Image = CType(resources.GetObject("ListaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ListaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ListaToolStripMenuItem.Name = "ListaToolStripMenuItem"
        Me.ListaToolStripMenuItem.Size = New System.Drawing.Size(144, 32)
        Me.ListaToolStripMenuItem.Text = "Lista"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(209, 6)
        '
        'NumerazioniDateToolStripMenuItem
        '
        Me.NumerazioniDateToolStripMenuItem.Image = CType(resources.GetObject("NumerazioniDateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NumerazioniDateToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NumerazioniDateToolStripMenuItem.Name = "NumerazioniDateToolStripMenuItem"
        Me.NumerazioniDateToolStripMenuItem.Size = New System.Drawing.Size(212, 34)
        Me.NumerazioniDateToolStripMenuItem.Text = "Numerazioni/Date"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(209, 6)
        '
        'PrimaNotaToolStripMenuItem
        '
        Me.PrimaNotaToolStripMenuItem.Image = CType(resources.GetObject("PrimaNotaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrimaNotaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrimaNotaToolStripMenuItem.Name = "PrimaNotaToolStripMenuItem"
        Me.PrimaNotaToolStripMenuItem.Size = New System.Drawing.Size(212, 34)
        Me.PrimaNotaToolStripMenuItem.Text = "Prima Nota"
        '
        'ToolStripMenuItem46
        '
        Me.ToolStripMenuItem46.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem47, Me.ToolStripMenuItem48, Me.ToolStripMenuItem49, Me.ToolStripMenuItem50, Me.ElencoUtentiToolStripMenuItem, Me.ToolStripMenuItem51, Me.ToolStripMenuItem52, Me.ToolStripMenuItem53})
        Me.ToolStripMenuItem46.Enabled = False
        Me.ToolStripMenuItem46.Image = CType(resources.GetObject("ToolStripMenuItem46.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem46.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem46.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem46.Name = "ToolStripMenuItem46"
        Me.ToolStripMenuItem46.Size = New System.Drawing.Size(87, 31)
        Me.ToolStripMenuItem46.Text = "&Utente"
        '
        'ToolStripMenuItem47
        '
        Me.ToolStripMenuItem47.Image = CType(resources.GetObject("ToolStripMenuItem47.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem47.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem47.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem47.Name = "ToolStripMenuItem47"
        Me.ToolStripMenuItem47.Size = New System.Drawing.Size(226, 32)
        Me.ToolStripMenuItem47.Text = "Connetti Utente"
        '
        'ToolStripMenuItem48
        '
        Me.ToolStripMenuItem48.Image = CType(resources.GetObject("ToolStripMenuItem48.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem48.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem48.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem48.Name = "ToolStripMenuItem48"
        Me.ToolStripMenuItem48.Size = New System.Drawing.Size(226, 32)
        Me.ToolStripMenuItem48.Text = "Disconnetti Utente"
        '
        'ToolStripMenuItem49
        '
        Me.ToolStripMenuItem49.Image = CType(resources.GetObject("ToolStripMenuItem49.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem49.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem49.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem49.Name = "ToolStripMenuItem49"
        Me.ToolStripMenuItem49.Size = New System.Drawing.Size(226, 32)
        Me.ToolStripMenuItem49.Text = "Nuovo Utente"
        '
        'ToolStripMenuItem50
        '
        Me.ToolStripMenuItem50.Image = CType(resources.GetObject("ToolStripMenuItem50.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem50.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem50.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem50.Name = "ToolStripMenuItem50"
        Me.ToolStripMenuItem50.Size = New System.Drawing.Size(226, 32)
        Me.ToolStripMenuItem50.Text = "Modifica Dati Utente"
        '
        'ElencoUtentiToolStripMenuItem
        '
        Me.ElencoUtentiToolStripMenuItem.Image = CType(resources.GetObject("ElencoUtentiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ElencoUtentiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ElencoUtentiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ElencoUtentiToolStripMenuItem.Name = "ElencoUtentiToolStripMenuItem"
        Me.ElencoUtentiToolStripMenuItem.Size = New System.Drawing.Size(226, 32)
        Me.ElencoUtentiToolStripMenuItem.Text = "Elenco Utenti"
        '
        'ToolStripMenuItem51
        '
        Me.ToolStripMenuItem51.Image = CType(resources.GetObject("ToolStripMenuItem51.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem51.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem51.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem51.Name = "ToolStripMenuItem51"
        Me.ToolStripMenuItem51.Size = New System.Drawing.Size(226, 32)
        Me.ToolStripMenuItem51.Text = "Disattiva Utente"
        '
        'ToolStripMenuItem52
        '
        Me.ToolStripMenuItem52.Image = CType(resources.GetObject("ToolStripMenuItem52.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem52.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem52.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem52.Name = "ToolStripMenuItem52"
        Me.ToolStripMenuItem52.Size = New System.Drawing.Size(226, 32)
        Me.ToolStripMenuItem52.Text = "Riattiva Utente"
        '
        'ToolStripMenuItem53
        '
        Me.ToolStripMenuItem53.Image = CType(resources.GetObject("ToolStripMenuItem53.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem53.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem53.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem53.Name = "ToolStripMenuItem53"
        Me.ToolStripMenuItem53.Size = New System.Drawing.Size(226, 32)
        Me.ToolStripMenuItem53.Text = "Archivio Operazioni"
        Me.ToolStripMenuItem53.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'DatiInterniToolStripMenuItem
        '
        Me.DatiInterniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpzioniDiStampaToolStripMenuItem, Me.ToolStripSeparator15, Me.DatiInterniToolStripMenuItem1, Me.ToolStripSeparator6, Me.DatabaseToolStripMenuItem, Me.ToolStripSeparator9, Me.ServerClientToolStripMenuItem, Me.ToolStripSeparator13, Me.AssistenzaRemotaToolStripMenuItem, Me.ToolStripSeparator16, Me.SfondoToolStripMenuItem, Me.ToolStripSeparator18, Me.AggiornamentoSoftwareToolStripMenuItem})
        Me.DatiInterniToolStripMenuItem.Enabled = False
        Me.DatiInterniToolStripMenuItem.Image = CType(resources.GetObject("DatiInterniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatiInterniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiInterniToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DatiInterniToolStripMenuItem.Name = "DatiInterniToolStripMenuItem"
        Me.DatiInterniToolStripMenuItem.Size = New System.Drawing.Size(96, 31)
        Me.DatiInterniToolStripMenuItem.Text = "&Opzioni"
        '
        'OpzioniDiStampaToolStripMenuItem
        '
        Me.OpzioniDiStampaToolStripMenuItem.Image = CType(resources.GetObject("OpzioniDiStampaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpzioniDiStampaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OpzioniDiStampaToolStripMenuItem.Name = "OpzioniDiStampaToolStripMenuItem"
        Me.OpzioniDiStampaToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.OpzioniDiStampaToolStripMenuItem.Text = "Opzioni di Stampa"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(211, 6)
        '
        'DatiInterniToolStripMenuItem1
        '
        Me.DatiInterniToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripSeparator5, Me.DatiEmailToolStripMenuItem, Me.ToolStripSeparator8, Me.DatiFattureDDTToolStripMenuItem})
        Me.DatiInterniToolStripMenuItem1.Image = CType(resources.GetObject("DatiInterniToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.DatiInterniToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiInterniToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.DatiInterniToolStripMenuItem1.Name = "DatiInterniToolStripMenuItem1"
        Me.DatiInterniToolStripMenuItem1.Size = New System.Drawing.Size(214, 32)
        Me.DatiInterniToolStripMenuItem1.Text = "Dati Interni"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = CType(resources.GetObject("ToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(201, 32)
        Me.ToolStripMenuItem5.Text = "Dati Merce"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(198, 6)
        '
        'DatiEmailToolStripMenuItem
        '
        Me.DatiEmailToolStripMenuItem.Image = CType(resources.GetObject("DatiEmailToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatiEmailToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiEmailToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DatiEmailToolStripMenuItem.Name = "DatiEmailToolStripMenuItem"
        Me.DatiEmailToolStripMenuItem.Size = New System.Drawing.Size(201, 32)
        Me.DatiEmailToolStripMenuItem.Text = "Dati e-mail"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(198, 6)
        '
        'DatiFattureDDTToolStripMenuItem
        '
        Me.DatiFattureDDTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MisureToolStripMenuItem1, Me.TipoPagamentoToolStripMenuItem, Me.ArtIvaToolStripMenuItem, Me.AliquoteIvaToolStripMenuItem})
        Me.DatiFattureDDTToolStripMenuItem.Image = CType(resources.GetObject("DatiFattureDDTToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatiFattureDDTToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiFattureDDTToolStripMenuItem.Name = "DatiFattureDDTToolStripMenuItem"
        Me.DatiFattureDDTToolStripMenuItem.Size = New System.Drawing.Size(201, 32)
        Me.DatiFattureDDTToolStripMenuItem.Text = "Dati Fatture/DDT"
        '
        'MisureToolStripMenuItem1
        '
        Me.MisureToolStripMenuItem1.Image = CType(resources.GetObject("MisureToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.MisureToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MisureToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.MisureToolStripMenuItem1.Name = "MisureToolStripMenuItem1"
        Me.MisureToolStripMenuItem1.Size = New System.Drawing.Size(202, 32)
        Me.MisureToolStripMenuItem1.Text = "Misure"
        '
        'TipoPagamentoToolStripMenuItem
        '
        Me.TipoPagamentoToolStripMenuItem.Image = CType(resources.GetObject("TipoPagamentoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TipoPagamentoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TipoPagamentoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.TipoPagamentoToolStripMenuItem.Name = "TipoPagamentoToolStripMenuItem"
        Me.TipoPagamentoToolStripMenuItem.Size = New System.Drawing.Size(202, 32)
        Me.TipoPagamentoToolStripMenuItem.Text = "Tipo Pagamento"
        '
        'ArtIvaToolStripMenuItem
        '
        Me.ArtIvaToolStripMenuItem.Image = CType(resources.GetObject("ArtIvaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ArtIvaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ArtIvaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ArtIvaToolStripMenuItem.Name = "ArtIvaToolStripMenuItem"
        Me.ArtIvaToolStripMenuItem.Size = New System.Drawing.Size(202, 32)
        Me.ArtIvaToolStripMenuItem.Text = "Art Iva"
        '
        'AliquoteIvaToolStripMenuItem
        '
        Me.AliquoteIvaToolStripMenuItem.Image = CType(resources.GetObject("AliquoteIvaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AliquoteIvaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AliquoteIvaToolStripMenuItem.Name = "AliquoteIvaToolStripMenuItem"
        Me.AliquoteIvaToolStripMenuItem.Size = New System.Drawing.Size(202, 32)
        Me.AliquoteIvaToolStripMenuItem.Text = "Aliquote Iva"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(211, 6)
        '
        'DatabaseToolStripMenuItem
        '
        Me.DatabaseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EsportaToolStripMenuItem, Me.ImportaToolStripMenuItem})
        Me.DatabaseToolStripMenuItem.Image = CType(resources.GetObject("DatabaseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatabaseToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatabaseToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DatabaseToolStripMenuItem.Name = "DatabaseToolStripMenuItem"
        Me.DatabaseToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.DatabaseToolStripMenuItem.Text = "Database"
        '
        'EsportaToolStripMenuItem
        '
        Me.EsportaToolStripMenuItem.Image = CType(resources.GetObject("EsportaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EsportaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EsportaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.EsportaToolStripMenuItem.Name = "EsportaToolStripMenuItem"
        Me.EsportaToolStripMenuItem.Size = New System.Drawing.Size(138, 32)
        Me.EsportaToolStripMenuItem.Text = "Esporta"
        '
        'ImportaToolStripMenuItem
        '
        Me.ImportaToolStripMenuItem.Image = CType(resources.GetObject("ImportaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ImportaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ImportaToolStripMenuItem.Name = "ImportaToolStripMenuItem"
        Me.ImportaToolStripMenuItem.Size = New System.Drawing.Size(138, 32)
        Me.ImportaToolStripMenuItem.Text = "Importa"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(211, 6)
        '
        'ServerClientToolStripMenuItem
        '
        Me.ServerClientToolStripMenuItem.Image = CType(resources.GetObject("ServerClientToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ServerClientToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ServerClientToolStripMenuItem.Name = "ServerClientToolStripMenuItem"
        Me.ServerClientToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.ServerClientToolStripMenuItem.Text = "Server / Client"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(211, 6)
        '
        'AssistenzaRemotaToolStripMenuItem
        '
        Me.AssistenzaRemotaToolStripMenuItem.Image = CType(resources.GetObject("AssistenzaRemotaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AssistenzaRemotaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AssistenzaRemotaToolStripMenuItem.Name = "AssistenzaRemotaToolStripMenuItem"
        Me.AssistenzaRemotaToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.AssistenzaRemotaToolStripMenuItem.Text = "Assistenza Remota"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(211, 6)
        '
        'SfondoToolStripMenuItem
        '
        Me.SfondoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PredefinitoToolStripMenuItem, Me.PersonalizzaToolStripMenuItem})
        Me.SfondoToolStripMenuItem.Image = CType(resources.GetObject("SfondoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SfondoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SfondoToolStripMenuItem.Name = "SfondoToolStripMenuItem"
        Me.SfondoToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.SfondoToolStripMenuItem.Text = "Sfondo"
        '
        'PredefinitoToolStripMenuItem
        '
        Me.PredefinitoToolStripMenuItem.Image = CType(resources.GetObject("PredefinitoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PredefinitoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PredefinitoToolStripMenuItem.Name = "PredefinitoToolStripMenuItem"
        Me.PredefinitoToolStripMenuItem.Size = New System.Drawing.Size(195, 32)
        Me.PredefinitoToolStripMenuItem.Text = "Predefinito"
        '
        'PersonalizzaToolStripMenuItem
        '
        Me.PersonalizzaToolStripMenuItem.Image = CType(resources.GetObject("PersonalizzaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PersonalizzaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PersonalizzaToolStripMenuItem.Name = "PersonalizzaToolStripMenuItem"
        Me.PersonalizzaToolStripMenuItem.Size = New System.Drawing.Size(195, 32)
        Me.PersonalizzaToolStripMenuItem.Text = "Personalizzato..."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(211, 6)
        '
        'AggiornamentoSoftwareToolStripMenuItem
        '
        Me.AggiornamentoSoftwareToolStripMenuItem.Image = CType(resources.GetObject("AggiornamentoSoftwareToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AggiornamentoSoftwareToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AggiornamentoSoftwareToolStripMenuItem.Name = "AggiornamentoSoftwareToolStripMenuItem"
        Me.AggiornamentoSoftwareToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.AggiornamentoSoftwareToolStripMenuItem.Text = "Aggiorna Software"
        '
        'ToolStripMenuItem54
        '
        Me.ToolStripMenuItem54.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem55, Me.ToolStripSeparator1, Me.ToolStripMenuItem56, Me.ToolStripMenuItem57, Me.InserisciCodiceValiditàToolStripMenuItem, Me.AttivazioneModuliToolStripMenuItem})
        Me.ToolStripMenuItem54.Enabled = False
        Me.ToolStripMenuItem54.Image = CType(resources.GetObject("ToolStripMenuItem54.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem54.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem54.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem54.Name = "ToolStripMenuItem54"
        Me.ToolStripMenuItem54.Size = New System.Drawing.Size(73, 31)
        Me.ToolStripMenuItem54.Text = "I&nfo"
        '
        'ToolStripMenuItem55
        '
        Me.ToolStripMenuItem55.Image = CType(resources.GetObject("ToolStripMenuItem55.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem55.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem55.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem55.Name = "ToolStripMenuItem55"
        Me.ToolStripMenuItem55.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItem55.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem55.Size = New System.Drawing.Size(248, 34)
        Me.ToolStripMenuItem55.Text = "Manuale"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(245, 6)
        '
        'ToolStripMenuItem56
        '
        Me.ToolStripMenuItem56.Image = CType(resources.GetObject("ToolStripMenuItem56.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem56.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem56.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem56.Name = "ToolStripMenuItem56"
        Me.ToolStripMenuItem56.Size = New System.Drawing.Size(248, 34)
        Me.ToolStripMenuItem56.Text = "&Informazioni su..."
        '
        'ToolStripMenuItem57
        '
        Me.ToolStripMenuItem57.Image = CType(resources.GetObject("ToolStripMenuItem57.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem57.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem57.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem57.Name = "ToolStripMenuItem57"
        Me.ToolStripMenuItem57.Size = New System.Drawing.Size(248, 34)
        Me.ToolStripMenuItem57.Text = "Inserisci Codice Sblocco"
        '
        'InserisciCodiceValiditàToolStripMenuItem
        '
        Me.InserisciCodiceValiditàToolStripMenuItem.Image = CType(resources.GetObject("InserisciCodiceValiditàToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InserisciCodiceValiditàToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InserisciCodiceValiditàToolStripMenuItem.Name = "InserisciCodiceValiditàToolStripMenuItem"
        Me.InserisciCodiceValiditàToolStripMenuItem.Size = New System.Drawing.Size(248, 34)
        Me.InserisciCodiceValiditàToolStripMenuItem.Text = "Inserisci Codice Validità"
        Me.InserisciCodiceValiditàToolStripMenuItem.Visible = False
        '
        'AttivazioneModuliToolStripMenuItem
        '
        Me.AttivazioneModuliToolStripMenuItem.Image = CType(resources.GetObject("AttivazioneModuliToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AttivazioneModuliToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AttivazioneModuliToolStripMenuItem.Name = "AttivazioneModuliToolStripMenuItem"
        Me.AttivazioneModuliToolStripMenuItem.Size = New System.Drawing.Size(248, 34)
        Me.AttivazioneModuliToolStripMenuItem.Text = "Attivazione Moduli"
        '
        'ClockToolStripMenuItem
        '
        Me.ClockToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ClockToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ClockToolStripMenuItem.Name = "ClockToolStripMenuItem"
        Me.ClockToolStripMenuItem.Size = New System.Drawing.Size(68, 31)
        Me.ClockToolStripMenuItem.Text = "Orario"
        '
        'AllarmToolStripMenuItem
        '
        Me.AllarmToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AllarmToolStripMenuItem.Image = CType(resources.GetObject("AllarmToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AllarmToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AllarmToolStripMenuItem.Name = "AllarmToolStripMenuItem"
        Me.AllarmToolStripMenuItem.Size = New System.Drawing.Size(35, 31)
        Me.AllarmToolStripMenuItem.Text = "A"
        Me.AllarmToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 876)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip.Size = New System.Drawing.Size(1685, 25)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(44, 20)
        Me.ToolStripStatusLabel.Text = "Stato"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 132)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 17)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "N TEL"
        Me.Label3.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(79, 128)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(132, 22)
        Me.TextBox3.TabIndex = 23
        Me.TextBox3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 100)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 17)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "N CELL"
        Me.Label2.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(79, 96)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(132, 22)
        Me.TextBox2.TabIndex = 21
        Me.TextBox2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 68)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Set Priv"
        Me.Label1.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(79, 64)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(132, 22)
        Me.TextBox1.TabIndex = 19
        Me.TextBox1.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1596, 822)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(36, 28)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "K"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.TextBox4.Location = New System.Drawing.Point(1640, 826)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(20, 15)
        Me.TextBox4.TabIndex = 25
        Me.TextBox4.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(401, 71)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 17)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "server"
        Me.Label4.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(460, 68)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(132, 22)
        Me.TextBox5.TabIndex = 28
        Me.TextBox5.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(401, 127)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 17)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "utente2"
        Me.Label5.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(460, 123)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(132, 22)
        Me.TextBox6.TabIndex = 30
        Me.TextBox6.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 209)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 17)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "STAMPANTE"
        Me.Label7.Visible = False
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(120, 206)
        Me.TextBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(128, 22)
        Me.TextBox8.TabIndex = 33
        Me.TextBox8.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 177)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 17)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Fatture Plus"
        Me.Label6.Visible = False
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(120, 174)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(29, 22)
        Me.TextBox7.TabIndex = 36
        Me.TextBox7.Text = "NO"
        Me.TextBox7.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(941, 242)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 17)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Fatture INS"
        Me.Label9.Visible = False
        '
        'FattureINS
        '
        Me.FattureINS.Location = New System.Drawing.Point(1032, 239)
        Me.FattureINS.Margin = New System.Windows.Forms.Padding(4)
        Me.FattureINS.Name = "FattureINS"
        Me.FattureINS.Size = New System.Drawing.Size(63, 22)
        Me.FattureINS.TabIndex = 39
        Me.FattureINS.Text = "Menu"
        Me.FattureINS.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(113, 470)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 17)
        Me.Label18.TabIndex = 83
        Me.Label18.Text = "Pass"
        Me.Label18.Visible = False
        '
        'TextBoxPassMySql
        '
        Me.TextBoxPassMySql.Location = New System.Drawing.Point(164, 466)
        Me.TextBoxPassMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPassMySql.Name = "TextBoxPassMySql"
        Me.TextBoxPassMySql.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxPassMySql.TabIndex = 82
        Me.TextBoxPassMySql.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(117, 438)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 17)
        Me.Label19.TabIndex = 81
        Me.Label19.Text = "User"
        Me.Label19.Visible = False
        '
        'TextBoxUserMySql
        '
        Me.TextBoxUserMySql.Location = New System.Drawing.Point(164, 434)
        Me.TextBoxUserMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxUserMySql.Name = "TextBoxUserMySql"
        Me.TextBoxUserMySql.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxUserMySql.TabIndex = 80
        Me.TextBoxUserMySql.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(84, 406)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 17)
        Me.Label16.TabIndex = 79
        Me.Label16.Text = "DataBase"
        Me.Label16.Visible = False
        '
        'TextBoxDataBaseMySql
        '
        Me.TextBoxDataBaseMySql.Location = New System.Drawing.Point(164, 402)
        Me.TextBoxDataBaseMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDataBaseMySql.Name = "TextBoxDataBaseMySql"
        Me.TextBoxDataBaseMySql.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxDataBaseMySql.TabIndex = 78
        Me.TextBoxDataBaseMySql.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(96, 374)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 17)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "Dominio"
        Me.Label17.Visible = False
        '
        'TextBoxDominioMySql
        '
        Me.TextBoxDominioMySql.Location = New System.Drawing.Point(163, 370)
        Me.TextBoxDominioMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDominioMySql.Name = "TextBoxDominioMySql"
        Me.TextBoxDominioMySql.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxDominioMySql.TabIndex = 76
        Me.TextBoxDominioMySql.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(24, 342)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(130, 17)
        Me.Label14.TabIndex = 75
        Me.Label14.Text = "Local Rete On Line"
        Me.Label14.Visible = False
        '
        'TextBoxLocal
        '
        Me.TextBoxLocal.Location = New System.Drawing.Point(164, 338)
        Me.TextBoxLocal.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxLocal.Name = "TextBoxLocal"
        Me.TextBoxLocal.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxLocal.TabIndex = 74
        Me.TextBoxLocal.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(44, 310)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(109, 17)
        Me.Label13.TabIndex = 73
        Me.Label13.Text = "ID Rete On Line"
        Me.Label13.Visible = False
        '
        'TextBoxROL
        '
        Me.TextBoxROL.Location = New System.Drawing.Point(164, 306)
        Me.TextBoxROL.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxROL.Name = "TextBoxROL"
        Me.TextBoxROL.Size = New System.Drawing.Size(47, 22)
        Me.TextBoxROL.TabIndex = 72
        Me.TextBoxROL.Visible = False
        '
        'TextModuliN
        '
        Me.TextModuliN.Location = New System.Drawing.Point(547, 251)
        Me.TextModuliN.Margin = New System.Windows.Forms.Padding(4)
        Me.TextModuliN.Name = "TextModuliN"
        Me.TextModuliN.Size = New System.Drawing.Size(24, 22)
        Me.TextModuliN.TabIndex = 86
        Me.TextModuliN.Text = "0"
        Me.TextModuliN.Visible = False
        '
        'TextModuli
        '
        Me.TextModuli.Location = New System.Drawing.Point(187, 251)
        Me.TextModuli.Margin = New System.Windows.Forms.Padding(4)
        Me.TextModuli.Name = "TextModuli"
        Me.TextModuli.Size = New System.Drawing.Size(351, 22)
        Me.TextModuli.TabIndex = 85
        Me.TextModuli.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(16, 255)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(158, 21)
        Me.CheckBox1.TabIndex = 84
        Me.CheckBox1.Text = "AttivazioneModulare"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(63, 539)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(127, 17)
        Me.Label20.TabIndex = 89
        Me.Label20.Text = "Data IVA 20% 21%"
        Me.Label20.Visible = False
        '
        'IVA2021
        '
        Me.IVA2021.Location = New System.Drawing.Point(67, 559)
        Me.IVA2021.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA2021.Name = "IVA2021"
        Me.IVA2021.Size = New System.Drawing.Size(132, 22)
        Me.IVA2021.TabIndex = 88
        Me.IVA2021.Text = "17/09/2011"
        Me.IVA2021.Visible = False
        '
        'VARIVA2
        '
        Me.VARIVA2.Location = New System.Drawing.Point(363, 626)
        Me.VARIVA2.Margin = New System.Windows.Forms.Padding(4)
        Me.VARIVA2.Name = "VARIVA2"
        Me.VARIVA2.Size = New System.Drawing.Size(41, 22)
        Me.VARIVA2.TabIndex = 103
        Me.VARIVA2.Text = "11"
        Me.VARIVA2.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(277, 607)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(127, 17)
        Me.Label30.TabIndex = 102
        Me.Label30.Text = "Data IVA 10% 11%"
        Me.Label30.Visible = False
        '
        'VARIVA1
        '
        Me.VARIVA1.Location = New System.Drawing.Point(205, 626)
        Me.VARIVA1.Margin = New System.Windows.Forms.Padding(4)
        Me.VARIVA1.Name = "VARIVA1"
        Me.VARIVA1.Size = New System.Drawing.Size(41, 22)
        Me.VARIVA1.TabIndex = 101
        Me.VARIVA1.Text = "23"
        Me.VARIVA1.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(63, 607)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(127, 17)
        Me.Label29.TabIndex = 100
        Me.Label29.Text = "Data IVA 21% 23%"
        Me.Label29.Visible = False
        '
        'IVA2123
        '
        Me.IVA2123.Location = New System.Drawing.Point(67, 626)
        Me.IVA2123.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA2123.Name = "IVA2123"
        Me.IVA2123.Size = New System.Drawing.Size(132, 22)
        Me.IVA2123.TabIndex = 99
        Me.IVA2123.Text = "11/11/3011"
        Me.IVA2123.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(452, 306)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(47, 17)
        Me.Label28.TabIndex = 119
        Me.Label28.Text = "NMAX"
        Me.Label28.Visible = False
        '
        'TextBoxNMaxFatture
        '
        Me.TextBoxNMaxFatture.Location = New System.Drawing.Point(511, 303)
        Me.TextBoxNMaxFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxNMaxFatture.Name = "TextBoxNMaxFatture"
        Me.TextBoxNMaxFatture.Size = New System.Drawing.Size(21, 22)
        Me.TextBoxNMaxFatture.TabIndex = 118
        Me.TextBoxNMaxFatture.Text = "0"
        Me.TextBoxNMaxFatture.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(321, 498)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 17)
        Me.Label27.TabIndex = 117
        Me.Label27.Text = "N° Negozio"
        Me.Label27.Visible = False
        '
        'TextBoxNegozioFatture
        '
        Me.TextBoxNegozioFatture.AcceptsReturn = True
        Me.TextBoxNegozioFatture.Location = New System.Drawing.Point(409, 495)
        Me.TextBoxNegozioFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxNegozioFatture.Name = "TextBoxNegozioFatture"
        Me.TextBoxNegozioFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxNegozioFatture.TabIndex = 116
        Me.TextBoxNegozioFatture.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(347, 338)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(55, 17)
        Me.Label26.TabIndex = 115
        Me.Label26.Text = "Circuito"
        Me.Label26.Visible = False
        '
        'TextBoxCircuitoFatture
        '
        Me.TextBoxCircuitoFatture.AcceptsReturn = True
        Me.TextBoxCircuitoFatture.Location = New System.Drawing.Point(409, 335)
        Me.TextBoxCircuitoFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCircuitoFatture.Name = "TextBoxCircuitoFatture"
        Me.TextBoxCircuitoFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxCircuitoFatture.TabIndex = 114
        Me.TextBoxCircuitoFatture.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(360, 466)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 17)
        Me.Label22.TabIndex = 113
        Me.Label22.Text = "Pass"
        Me.Label22.Visible = False
        '
        'TextBoxPassFatture
        '
        Me.TextBoxPassFatture.AcceptsReturn = True
        Me.TextBoxPassFatture.Location = New System.Drawing.Point(411, 463)
        Me.TextBoxPassFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPassFatture.Name = "TextBoxPassFatture"
        Me.TextBoxPassFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxPassFatture.TabIndex = 112
        Me.TextBoxPassFatture.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(364, 434)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 17)
        Me.Label23.TabIndex = 111
        Me.Label23.Text = "User"
        Me.Label23.Visible = False
        '
        'TextBoxUserFatture
        '
        Me.TextBoxUserFatture.Location = New System.Drawing.Point(411, 431)
        Me.TextBoxUserFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxUserFatture.Name = "TextBoxUserFatture"
        Me.TextBoxUserFatture.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxUserFatture.TabIndex = 110
        Me.TextBoxUserFatture.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(331, 402)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 17)
        Me.Label24.TabIndex = 109
        Me.Label24.Text = "DataBase"
        Me.Label24.Visible = False
        '
        'TextBoxDataBaseFatture
        '
        Me.TextBoxDataBaseFatture.Location = New System.Drawing.Point(411, 399)
        Me.TextBoxDataBaseFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDataBaseFatture.Name = "TextBoxDataBaseFatture"
        Me.TextBoxDataBaseFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxDataBaseFatture.TabIndex = 108
        Me.TextBoxDataBaseFatture.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(343, 370)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(59, 17)
        Me.Label25.TabIndex = 107
        Me.Label25.Text = "Dominio"
        Me.Label25.Visible = False
        '
        'TextBoxDominioFatture
        '
        Me.TextBoxDominioFatture.Location = New System.Drawing.Point(409, 367)
        Me.TextBoxDominioFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDominioFatture.Name = "TextBoxDominioFatture"
        Me.TextBoxDominioFatture.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxDominioFatture.TabIndex = 106
        Me.TextBoxDominioFatture.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(359, 306)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 17)
        Me.Label21.TabIndex = 105
        Me.Label21.Text = "FOL"
        Me.Label21.Visible = False
        '
        'TextBoxFOL
        '
        Me.TextBoxFOL.Location = New System.Drawing.Point(409, 303)
        Me.TextBoxFOL.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxFOL.Name = "TextBoxFOL"
        Me.TextBoxFOL.Size = New System.Drawing.Size(21, 22)
        Me.TextBoxFOL.TabIndex = 104
        Me.TextBoxFOL.Text = "0"
        Me.TextBoxFOL.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(947, 306)
        Me.Label34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(74, 17)
        Me.Label34.TabIndex = 123
        Me.Label34.Text = "Carico INS"
        Me.Label34.Visible = False
        '
        'CaricoINS
        '
        Me.CaricoINS.Location = New System.Drawing.Point(1032, 303)
        Me.CaricoINS.Margin = New System.Windows.Forms.Padding(4)
        Me.CaricoINS.Name = "CaricoINS"
        Me.CaricoINS.Size = New System.Drawing.Size(63, 22)
        Me.CaricoINS.TabIndex = 122
        Me.CaricoINS.Text = "Menu"
        Me.CaricoINS.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(917, 274)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(106, 17)
        Me.Label15.TabIndex = 121
        Me.Label15.Text = "Ordinazioni INS"
        Me.Label15.Visible = False
        '
        'OrdinazioneINS
        '
        Me.OrdinazioneINS.Location = New System.Drawing.Point(1032, 271)
        Me.OrdinazioneINS.Margin = New System.Windows.Forms.Padding(4)
        Me.OrdinazioneINS.Name = "OrdinazioneINS"
        Me.OrdinazioneINS.Size = New System.Drawing.Size(63, 22)
        Me.OrdinazioneINS.TabIndex = 120
        Me.OrdinazioneINS.Text = "Menu"
        Me.OrdinazioneINS.Visible = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(1004, 68)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(71, 17)
        Me.Label42.TabIndex = 129
        Me.Label42.Text = "Permesso"
        Me.Label42.Visible = False
        '
        'TextBoxPermesso
        '
        Me.TextBoxPermesso.Location = New System.Drawing.Point(1083, 64)
        Me.TextBoxPermesso.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPermesso.Name = "TextBoxPermesso"
        Me.TextBoxPermesso.Size = New System.Drawing.Size(16, 22)
        Me.TextBoxPermesso.TabIndex = 128
        Me.TextBoxPermesso.Text = "1"
        Me.TextBoxPermesso.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.IVA4)
        Me.Panel2.Controls.Add(Me.IVA3)
        Me.Panel2.Controls.Add(Me.IVA2)
        Me.Panel2.Controls.Add(Me.IVA1)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Location = New System.Drawing.Point(591, 338)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(84, 165)
        Me.Panel2.TabIndex = 130
        Me.Panel2.Visible = False
        '
        'IVA4
        '
        Me.IVA4.Location = New System.Drawing.Point(8, 124)
        Me.IVA4.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA4.Name = "IVA4"
        Me.IVA4.Size = New System.Drawing.Size(64, 22)
        Me.IVA4.TabIndex = 125
        Me.IVA4.Text = "22"
        Me.IVA4.Visible = False
        '
        'IVA3
        '
        Me.IVA3.Location = New System.Drawing.Point(8, 92)
        Me.IVA3.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA3.Name = "IVA3"
        Me.IVA3.Size = New System.Drawing.Size(64, 22)
        Me.IVA3.TabIndex = 124
        Me.IVA3.Text = "10"
        Me.IVA3.Visible = False
        '
        'IVA2
        '
        Me.IVA2.Location = New System.Drawing.Point(8, 60)
        Me.IVA2.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA2.Name = "IVA2"
        Me.IVA2.Size = New System.Drawing.Size(64, 22)
        Me.IVA2.TabIndex = 123
        Me.IVA2.Text = "4"
        Me.IVA2.Visible = False
        '
        'IVA1
        '
        Me.IVA1.Location = New System.Drawing.Point(8, 28)
        Me.IVA1.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA1.Name = "IVA1"
        Me.IVA1.Size = New System.Drawing.Size(64, 22)
        Me.IVA1.TabIndex = 122
        Me.IVA1.Text = "0"
        Me.IVA1.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(4, 9)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(29, 17)
        Me.Label40.TabIndex = 116
        Me.Label40.Text = "IVA"
        Me.Label40.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(925, 338)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 17)
        Me.Label12.TabIndex = 132
        Me.Label12.Text = "To Scheda Cli"
        Me.Label12.Visible = False
        '
        'TextSchedaCli
        '
        Me.TextSchedaCli.Location = New System.Drawing.Point(1032, 335)
        Me.TextSchedaCli.Margin = New System.Windows.Forms.Padding(4)
        Me.TextSchedaCli.Name = "TextSchedaCli"
        Me.TextSchedaCli.Size = New System.Drawing.Size(63, 22)
        Me.TextSchedaCli.TabIndex = 131
        Me.TextSchedaCli.Text = "1"
        Me.TextSchedaCli.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(277, 76)
        Me.Label41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(37, 17)
        Me.Label41.TabIndex = 134
        Me.Label41.Text = "SMS"
        Me.Label41.Visible = False
        '
        'TextBoxSMS
        '
        Me.TextBoxSMS.Location = New System.Drawing.Point(325, 73)
        Me.TextBoxSMS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSMS.Name = "TextBoxSMS"
        Me.TextBoxSMS.Size = New System.Drawing.Size(16, 22)
        Me.TextBoxSMS.TabIndex = 133
        Me.TextBoxSMS.Text = "0"
        Me.TextBoxSMS.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(675, 71)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 17)
        Me.Label31.TabIndex = 136
        Me.Label31.Text = "SERIALC"
        Me.Label31.Visible = False
        '
        'SERIALC
        '
        Me.SERIALC.Location = New System.Drawing.Point(679, 91)
        Me.SERIALC.Margin = New System.Windows.Forms.Padding(4)
        Me.SERIALC.Name = "SERIALC"
        Me.SERIALC.Size = New System.Drawing.Size(132, 22)
        Me.SERIALC.TabIndex = 135
        Me.SERIALC.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(599, 251)
        Me.CheckBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(196, 21)
        Me.CheckBox3.TabIndex = 137
        Me.CheckBox3.Text = "Attivazione Mod secondari"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(1537, 18)
        Me.WebBrowser1.Margin = New System.Windows.Forms.Padding(4)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(27, 25)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(27, 25)
        Me.WebBrowser1.TabIndex = 139
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(245, 122)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 17)
        Me.Label8.TabIndex = 142
        Me.Label8.Text = "Marketing"
        Me.Label8.Visible = False
        '
        'TextBoxMarketing
        '
        Me.TextBoxMarketing.Location = New System.Drawing.Point(325, 118)
        Me.TextBoxMarketing.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxMarketing.Name = "TextBoxMarketing"
        Me.TextBoxMarketing.Size = New System.Drawing.Size(16, 22)
        Me.TextBoxMarketing.TabIndex = 141
        Me.TextBoxMarketing.Text = "0"
        Me.TextBoxMarketing.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(675, 130)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 17)
        Me.Label10.TabIndex = 145
        Me.Label10.Text = "DEMO"
        Me.Label10.Visible = False
        '
        'TextBoxDEMO
        '
        Me.TextBoxDEMO.Location = New System.Drawing.Point(735, 123)
        Me.TextBoxDEMO.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDEMO.Name = "TextBoxDEMO"
        Me.TextBoxDEMO.Size = New System.Drawing.Size(28, 22)
        Me.TextBoxDEMO.TabIndex = 144
        Me.TextBoxDEMO.Text = "0"
        Me.TextBoxDEMO.Visible = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(917, 375)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(108, 17)
        Me.Label35.TabIndex = 148
        Me.Label35.Text = "Tessere Fidelity"
        Me.Label35.Visible = False
        '
        'BoxTessereFidelity
        '
        Me.BoxTessereFidelity.Location = New System.Drawing.Point(1032, 367)
        Me.BoxTessereFidelity.Margin = New System.Windows.Forms.Padding(4)
        Me.BoxTessereFidelity.Name = "BoxTessereFidelity"
        Me.BoxTessereFidelity.Size = New System.Drawing.Size(63, 22)
        Me.BoxTessereFidelity.TabIndex = 147
        Me.BoxTessereFidelity.Text = "Menu"
        Me.BoxTessereFidelity.Visible = False
        '
        'Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1685, 901)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.BoxTessereFidelity)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBoxDEMO)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBoxMarketing)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.SERIALC)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.TextBoxSMS)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextSchedaCli)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.TextBoxPermesso)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.CaricoINS)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.OrdinazioneINS)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBoxNMaxFatture)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TextBoxNegozioFatture)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TextBoxCircuitoFatture)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBoxPassFatture)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBoxUserFatture)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TextBoxDataBaseFatture)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBoxDominioFatture)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBoxFOL)
        Me.Controls.Add(Me.VARIVA2)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.VARIVA1)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.IVA2123)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.IVA2021)
        Me.Controls.Add(Me.TextModuliN)
        Me.Controls.Add(Me.TextModuli)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBoxPassMySql)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TextBoxUserMySql)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBoxDataBaseMySql)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBoxDominioMySql)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBoxLocal)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBoxROL)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.FattureINS)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.WebBrowser1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Principale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "TORVALIO Abbigliamento"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InserisciMagazzinoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaMagazzinoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaMagazzinoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InventarioMagazzinoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FatturazioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DDTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmettiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiInterniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiInterniToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DatiEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DatiFattureDDTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MisureToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoPagamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArtIvaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsportaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AssistenzaRemotaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProdottiToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SchedaAttivitàToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrimaNotaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ServerClientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StoricoMerceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatisticheMerceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents OpzioniDiStampaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SfondoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PredefinitoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PersonalizzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrdinazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuovaOrdinazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaOrdinazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaOrdinazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListaOrdinazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FattureINS As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RicercaOnLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelReteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CercaNellaReteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SincronizzaReteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPassMySql As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBoxUserMySql As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDataBaseMySql As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDominioMySql As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLocal As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBoxROL As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TextModuliN As System.Windows.Forms.TextBox
    Friend WithEvents TextModuli As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents AttivazioneModuliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AggiornamentoSoftwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents IVA2021 As System.Windows.Forms.TextBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents AllarmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VARIVA2 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents VARIVA1 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents IVA2123 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNMaxFatture As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNegozioFatture As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCircuitoFatture As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPassFatture As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBoxUserFatture As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDataBaseFatture As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDominioFatture As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFOL As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents CaricoINS As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents OrdinazioneINS As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPermesso As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents IVA4 As System.Windows.Forms.TextBox
    Friend WithEvents IVA3 As System.Windows.Forms.TextBox
    Friend WithEvents IVA2 As System.Windows.Forms.TextBox
    Friend WithEvents IVA1 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents NumerazioniDateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AliquoteIvaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextSchedaCli As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSMS As System.Windows.Forms.TextBox
    Friend WithEvents SMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker5 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker6 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents SERIALC As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents StrategieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StrategiaAcquistiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StrategiaVenditeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StrategiaOfferteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VetrinaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpzioniStrategieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMarketing As System.Windows.Forms.TextBox
    Friend WithEvents InserisciCodiceValiditàToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
End Class
