<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Options
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Graph height arrives as text and must be converted and checked before it is used as a
    ''' number.
    ''' </summary>
    Friend WithEvents TextWebMonitorGraphHeight As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Being Friend, this and every control below can be read or changed by any code in the same
    ''' assembly, but Windows Forms controls may only be touched from the thread that created them,
    ''' so callers on worker threads need Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents ChkWebMonitorGraph As System.Windows.Forms.CheckBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each start-up option is a separate CheckBox with its own Boolean Checked state, so any
    ''' combination of them can be checked at once.
    ''' </summary>
    Friend WithEvents CheckStartMinimized As System.Windows.Forms.CheckBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents CheckStartAsService As System.Windows.Forms.CheckBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets methods declared with Handles CheckStartWithWindows.CheckedChanged run, and
    ''' CheckedChanged also fires when code sets Checked, for example while saved settings are being
    ''' loaded into the form.
    ''' </summary>
    Friend WithEvents CheckStartWithWindows As System.Windows.Forms.CheckBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TabPage shows its child controls only while it is the selected page of its TabControl, but
    ''' those controls still exist and keep their values when the page is hidden.
    ''' </summary>
    Friend WithEvents LicensePage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Assigning a new Button to a WithEvents field moves every Handles-bound handler from the old
    ''' object to the new one, so handlers stay attached only to whichever instance the field
    ''' currently holds.
    ''' </summary>
    Friend WithEvents BtnUpdateLicense As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents LabelLicenceDateLimit As System.Windows.Forms.Label
    Friend WithEvents LabelDL As System.Windows.Forms.Label
    Friend WithEvents LabelCustomerCompany As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents LabelCustomerName As System.Windows.Forms.Label
    Friend WithEvents LabelLicenseTimeRemaining As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a Windows Forms timer, so its Tick event runs on the UI thread. Tick handlers can
    ''' update the licence labels directly without Invoke.
    ''' </summary>
    Friend WithEvents LicenseTimer As System.Windows.Forms.Timer
    Friend WithEvents Label55 As System.Windows.Forms.Label
    ''' <summary>
    ''' Click handlers bound through Handles ButtonPurchase.Click run on the UI thread, so long work
    ''' inside them blocks the whole form until it returns.
    ''' </summary>
    Friend WithEvents ButtonPurchase As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents TabUpdates As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Because this is a WithEvents field, a Click handler for it can be attached with a Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents ButtonInstallUpdates As System.Windows.Forms.Button
    ''' <summary>
    ''' Label.Text holds a plain string, so these four version labels carry no numeric value that
    ''' code could compare without parsing the text first.
    ''' </summary>
    Friend WithEvents LabelVersionInstalled As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents LabelVersionCurrent As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents LabelVersionAvailable As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents LabelVersionLicensed As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is one string, and assigning it replaces the whole contents, including any text
    ''' the user typed.
    ''' </summary>
    Friend WithEvents TextChangeLog As System.Windows.Forms.TextBox
    Friend WithEvents TextVersionStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 when no item is selected. Code that maps the index to an upload
    ''' method must allow for that value.
    ''' </summary>
    Friend WithEvents ComboWebMonitorUploadMethod As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' An empty TextBox yields an empty string, not Nothing, so code reading this destination must
    ''' treat the empty case on its own.
    ''' </summary>
    Friend WithEvents TextFTPDestination As System.Windows.Forms.TextBox
    Friend WithEvents LabelFTPDestination As System.Windows.Forms.Label
    ''' <summary>
    ''' Button.Enabled can be set to False to stop repeated clicks while a check is still running,
    ''' and a disabled button raises no Click.
    ''' </summary>
    Friend WithEvents ButtonCheckForUpdate As System.Windows.Forms.Button
    Friend WithEvents TabGraphOptions As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Checked is False unless it is set, so an unset value reads the same as a cleared one.
    ''' </summary>
    Friend WithEvents CheckShowGraph As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' SelectedIndex is -1 here too until an item is chosen or set.
    ''' </summary>
    Friend WithEvents ComboDefaultGraph As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CheckGraphLatencyLimits As System.Windows.Forms.CheckBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' SelectedIndex is -1 here too until an item is chosen or set.
    ''' </summary>
    Friend WithEvents ComboGraphType As System.Windows.Forms.ComboBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    ''' <summary>
    ''' The four average options are independent CheckBoxes, so zero, one or all of them may be
    ''' checked together, and code must handle each of those combinations.
    ''' </summary>
    Friend WithEvents CheckGraphMachineAverage As System.Windows.Forms.CheckBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents CheckGraphMachineMovingAverage As System.Windows.Forms.CheckBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents CheckGraphDeviationMovingAverage As System.Windows.Forms.CheckBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents CheckGraphDeviationAverage As System.Windows.Forms.CheckBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    ''' <summary>
    ''' Line thickness arrives as text and must be converted and checked before it is used as a
    ''' number.
    ''' </summary>
    Friend WithEvents TextGraphLineThickness As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' CheckIP and CheckAddress each pair with the label that follows them, and clicking a Label
    ''' does not toggle a CheckBox unless a handler does so.
    ''' </summary>
    Friend WithEvents CheckIP As System.Windows.Forms.CheckBox
    Friend WithEvents LabelIP As System.Windows.Forms.Label
    Friend WithEvents CheckAddress As System.Windows.Forms.CheckBox
    Friend WithEvents LabelAddress As System.Windows.Forms.Label
    ''' <summary>
    ''' Each of the eight CheckWebTable boxes holds its own Checked state, so all of them can be
    ''' cleared at once and a table built from them may have no columns.
    ''' </summary>
    Friend WithEvents CheckWebTableIP As System.Windows.Forms.CheckBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents CheckWebTableAddress As System.Windows.Forms.CheckBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents CheckWebTableAvg As System.Windows.Forms.CheckBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents CheckWebTableSent As System.Windows.Forms.CheckBox
    Friend WithEvents CheckWebTableMin As System.Windows.Forms.CheckBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents CheckWebTableMax As System.Windows.Forms.CheckBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents CheckWebTableReply As System.Windows.Forms.CheckBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents CheckWebTableLost As System.Windows.Forms.CheckBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like the other CheckBoxes on the form, this one raises CheckedChanged only when its value
    ''' actually changes, so setting it to its current value calls no handler.
    ''' </summary>
    Friend WithEvents CheckUpdatesAuto As System.Windows.Forms.CheckBox
    Friend WithEvents Label80 As System.Windows.Forms.Label

End Class
