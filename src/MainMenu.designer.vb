Partial Class MainMenu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMenu))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.SendReceiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.VesselScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CUSREPToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.ManifestImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VesselScheduleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShipAgentOperatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContainerListToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MasterSeaCargoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CancelManifestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ManifestExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VesselScheduleToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShipAgentOperatorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContainerListToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MasterSeaCargoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CancelManifestToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeManifestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.TransshipmentMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CancelTranshipmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.DocumentSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProfileSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplicantProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MainScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.ActivityLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MessageErrorSchemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogEditDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.TrackingSendReceiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CallsignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShipAgentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShipperConsigneeNotifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CountryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProvinceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PackUnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProcessingIndicatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MessageFunctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ISOTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConvertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ท่าเรือเอกชนToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.BankCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProductToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ISOPortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ISOPortToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShedNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BerthNumberToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupTransportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CargoMovementToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ModeOfTransportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TypeOfTransportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CarTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CarLicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupTariffDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TariffCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TariffSeqToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TariffStatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CurrencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CurrencyCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExchangeRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OntainerMaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContainerMaterialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContainerActionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContainerTypeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContainerSizeTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.CargoTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IMOClassToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UNNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ใบลากตToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ใบลากตContainerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.UserManagementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReBuildIndexResponseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.ToolsMenu, Me.WindowsMenu, Me.ToolStripMenuItem2, Me.ReportToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ExitToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(881, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendReceiveToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'SendReceiveToolStripMenuItem
        '
        Me.SendReceiveToolStripMenuItem.Name = "SendReceiveToolStripMenuItem"
        Me.SendReceiveToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SendReceiveToolStripMenuItem.Text = "Send && Receive"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VesselScheduleToolStripMenuItem, Me.CUSREPToolStripMenuItem, Me.ManifestImportToolStripMenuItem, Me.ManifestExportToolStripMenuItem, Me.ChangeManifestToolStripMenuItem, Me.ToolStripMenuItem10, Me.TransshipmentMessageToolStripMenuItem, Me.TransToolStripMenuItem, Me.CancelTranshipmentToolStripMenuItem, Me.ToolStripSeparator3})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(76, 20)
        Me.EditMenu.Text = "&Data Entry "
        '
        'VesselScheduleToolStripMenuItem
        '
        Me.VesselScheduleToolStripMenuItem.Name = "VesselScheduleToolStripMenuItem"
        Me.VesselScheduleToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.VesselScheduleToolStripMenuItem.Text = "Manifest Schedule"
        '
        'CUSREPToolStripMenuItem
        '
        Me.CUSREPToolStripMenuItem.Name = "CUSREPToolStripMenuItem"
        Me.CUSREPToolStripMenuItem.Size = New System.Drawing.Size(249, 6)
        '
        'ManifestImportToolStripMenuItem
        '
        Me.ManifestImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VesselScheduleToolStripMenuItem1, Me.ShipAgentOperatorToolStripMenuItem, Me.ContainerListToolStripMenuItem1, Me.MasterSeaCargoToolStripMenuItem, Me.CancelManifestToolStripMenuItem1})
        Me.ManifestImportToolStripMenuItem.Name = "ManifestImportToolStripMenuItem"
        Me.ManifestImportToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ManifestImportToolStripMenuItem.Text = "Manifest - Import"
        '
        'VesselScheduleToolStripMenuItem1
        '
        Me.VesselScheduleToolStripMenuItem1.Name = "VesselScheduleToolStripMenuItem1"
        Me.VesselScheduleToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.VesselScheduleToolStripMenuItem1.Text = "Vessel Schedule"
        '
        'ShipAgentOperatorToolStripMenuItem
        '
        Me.ShipAgentOperatorToolStripMenuItem.Name = "ShipAgentOperatorToolStripMenuItem"
        Me.ShipAgentOperatorToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ShipAgentOperatorToolStripMenuItem.Text = "Ship Agent Operator"
        '
        'ContainerListToolStripMenuItem1
        '
        Me.ContainerListToolStripMenuItem1.Name = "ContainerListToolStripMenuItem1"
        Me.ContainerListToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.ContainerListToolStripMenuItem1.Text = "Container List"
        '
        'MasterSeaCargoToolStripMenuItem
        '
        Me.MasterSeaCargoToolStripMenuItem.Name = "MasterSeaCargoToolStripMenuItem"
        Me.MasterSeaCargoToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.MasterSeaCargoToolStripMenuItem.Text = "Master Sea Cargo"
        '
        'CancelManifestToolStripMenuItem1
        '
        Me.CancelManifestToolStripMenuItem1.Name = "CancelManifestToolStripMenuItem1"
        Me.CancelManifestToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.CancelManifestToolStripMenuItem1.Text = "Cancel Manifest"
        '
        'ManifestExportToolStripMenuItem
        '
        Me.ManifestExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VesselScheduleToolStripMenuItem2, Me.ShipAgentOperatorToolStripMenuItem1, Me.ContainerListToolStripMenuItem2, Me.MasterSeaCargoToolStripMenuItem1, Me.CancelManifestToolStripMenuItem2})
        Me.ManifestExportToolStripMenuItem.Name = "ManifestExportToolStripMenuItem"
        Me.ManifestExportToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ManifestExportToolStripMenuItem.Text = "Manifest - Export"
        '
        'VesselScheduleToolStripMenuItem2
        '
        Me.VesselScheduleToolStripMenuItem2.Name = "VesselScheduleToolStripMenuItem2"
        Me.VesselScheduleToolStripMenuItem2.Size = New System.Drawing.Size(182, 22)
        Me.VesselScheduleToolStripMenuItem2.Text = "Vessel Schedule"
        '
        'ShipAgentOperatorToolStripMenuItem1
        '
        Me.ShipAgentOperatorToolStripMenuItem1.Name = "ShipAgentOperatorToolStripMenuItem1"
        Me.ShipAgentOperatorToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.ShipAgentOperatorToolStripMenuItem1.Text = "Ship Agent Operator"
        '
        'ContainerListToolStripMenuItem2
        '
        Me.ContainerListToolStripMenuItem2.Name = "ContainerListToolStripMenuItem2"
        Me.ContainerListToolStripMenuItem2.Size = New System.Drawing.Size(182, 22)
        Me.ContainerListToolStripMenuItem2.Text = "Container List"
        '
        'MasterSeaCargoToolStripMenuItem1
        '
        Me.MasterSeaCargoToolStripMenuItem1.Name = "MasterSeaCargoToolStripMenuItem1"
        Me.MasterSeaCargoToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.MasterSeaCargoToolStripMenuItem1.Text = "Master Sea Cargo"
        '
        'CancelManifestToolStripMenuItem2
        '
        Me.CancelManifestToolStripMenuItem2.Name = "CancelManifestToolStripMenuItem2"
        Me.CancelManifestToolStripMenuItem2.Size = New System.Drawing.Size(182, 22)
        Me.CancelManifestToolStripMenuItem2.Text = "Cancel Manifest"
        '
        'ChangeManifestToolStripMenuItem
        '
        Me.ChangeManifestToolStripMenuItem.Name = "ChangeManifestToolStripMenuItem"
        Me.ChangeManifestToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ChangeManifestToolStripMenuItem.Text = "Change Manifest"
        Me.ChangeManifestToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(249, 6)
        '
        'TransshipmentMessageToolStripMenuItem
        '
        Me.TransshipmentMessageToolStripMenuItem.Name = "TransshipmentMessageToolStripMenuItem"
        Me.TransshipmentMessageToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.TransshipmentMessageToolStripMenuItem.Text = "Transshipment && Transit Message"
        '
        'TransToolStripMenuItem
        '
        Me.TransToolStripMenuItem.Name = "TransToolStripMenuItem"
        Me.TransToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.TransToolStripMenuItem.Text = "Transition Control Message"
        '
        'CancelTranshipmentToolStripMenuItem
        '
        Me.CancelTranshipmentToolStripMenuItem.Name = "CancelTranshipmentToolStripMenuItem"
        Me.CancelTranshipmentToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.CancelTranshipmentToolStripMenuItem.Text = "Cancel Transhipment"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(249, 6)
        '
        'ViewMenu
        '
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(76, 20)
        Me.ViewMenu.Text = "&Import File"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DocumentSettingToolStripMenuItem, Me.ProfileSettingToolStripMenuItem, Me.ApplicantProfileToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(93, 20)
        Me.ToolsMenu.Text = "&Configuration"
        '
        'DocumentSettingToolStripMenuItem
        '
        Me.DocumentSettingToolStripMenuItem.Name = "DocumentSettingToolStripMenuItem"
        Me.DocumentSettingToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.DocumentSettingToolStripMenuItem.Text = "Document Setting"
        Me.DocumentSettingToolStripMenuItem.Visible = False
        '
        'ProfileSettingToolStripMenuItem
        '
        Me.ProfileSettingToolStripMenuItem.Name = "ProfileSettingToolStripMenuItem"
        Me.ProfileSettingToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ProfileSettingToolStripMenuItem.Text = "Profile Setting"
        '
        'ApplicantProfileToolStripMenuItem
        '
        Me.ApplicantProfileToolStripMenuItem.Name = "ApplicantProfileToolStripMenuItem"
        Me.ApplicantProfileToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ApplicantProfileToolStripMenuItem.Text = "Applicant Profile"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainScreenToolStripMenuItem, Me.ToolStripMenuItem8, Me.ActivityLogToolStripMenuItem, Me.MessageErrorSchemaToolStripMenuItem, Me.LogEditDataToolStripMenuItem, Me.LogImportToolStripMenuItem, Me.ToolStripMenuItem6, Me.TrackingSendReceiveToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(44, 20)
        Me.WindowsMenu.Text = "&View"
        '
        'MainScreenToolStripMenuItem
        '
        Me.MainScreenToolStripMenuItem.Name = "MainScreenToolStripMenuItem"
        Me.MainScreenToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.MainScreenToolStripMenuItem.Text = "MainScreen"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(201, 6)
        '
        'ActivityLogToolStripMenuItem
        '
        Me.ActivityLogToolStripMenuItem.Name = "ActivityLogToolStripMenuItem"
        Me.ActivityLogToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ActivityLogToolStripMenuItem.Text = "Activity Log"
        Me.ActivityLogToolStripMenuItem.Visible = False
        '
        'MessageErrorSchemaToolStripMenuItem
        '
        Me.MessageErrorSchemaToolStripMenuItem.Name = "MessageErrorSchemaToolStripMenuItem"
        Me.MessageErrorSchemaToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.MessageErrorSchemaToolStripMenuItem.Text = "Message Error Schema"
        '
        'LogEditDataToolStripMenuItem
        '
        Me.LogEditDataToolStripMenuItem.Name = "LogEditDataToolStripMenuItem"
        Me.LogEditDataToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.LogEditDataToolStripMenuItem.Text = "Log Edit Data"
        '
        'LogImportToolStripMenuItem
        '
        Me.LogImportToolStripMenuItem.Name = "LogImportToolStripMenuItem"
        Me.LogImportToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.LogImportToolStripMenuItem.Text = "Log Import"
        Me.LogImportToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(201, 6)
        '
        'TrackingSendReceiveToolStripMenuItem
        '
        Me.TrackingSendReceiveToolStripMenuItem.Name = "TrackingSendReceiveToolStripMenuItem"
        Me.TrackingSendReceiveToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.TrackingSendReceiveToolStripMenuItem.Text = "Tracking Send && Receive"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CallsignToolStripMenuItem, Me.ShipAgentToolStripMenuItem, Me.ShipperConsigneeNotifyToolStripMenuItem, Me.CountryToolStripMenuItem, Me.ProvinceToolStripMenuItem, Me.PackUnitToolStripMenuItem, Me.UnitToolStripMenuItem, Me.ProcessingIndicatorToolStripMenuItem, Me.MessageFunctionToolStripMenuItem, Me.ISOTypeToolStripMenuItem, Me.ConvertToolStripMenuItem, Me.ท่าเรือเอกชนToolStripMenuItem, Me.ToolStripMenuItem5, Me.BankCodeToolStripMenuItem, Me.ProductToolStripMenuItem, Me.ToolStripSeparator2, Me.ISOPortToolStripMenuItem, Me.GroupTransportDataToolStripMenuItem, Me.GroupTariffDataToolStripMenuItem, Me.CurrencyToolStripMenuItem, Me.OntainerMaToolStripMenuItem, Me.ToolStripMenuItem7, Me.ToolStripSeparator1})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(88, 20)
        Me.ToolStripMenuItem2.Text = "Master &Setup"
        '
        'CallsignToolStripMenuItem
        '
        Me.CallsignToolStripMenuItem.Name = "CallsignToolStripMenuItem"
        Me.CallsignToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.CallsignToolStripMenuItem.Text = "Callsign"
        '
        'ShipAgentToolStripMenuItem
        '
        Me.ShipAgentToolStripMenuItem.Name = "ShipAgentToolStripMenuItem"
        Me.ShipAgentToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ShipAgentToolStripMenuItem.Text = "ShipAgent"
        '
        'ShipperConsigneeNotifyToolStripMenuItem
        '
        Me.ShipperConsigneeNotifyToolStripMenuItem.Name = "ShipperConsigneeNotifyToolStripMenuItem"
        Me.ShipperConsigneeNotifyToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ShipperConsigneeNotifyToolStripMenuItem.Text = "Shipper/Consignee/Notify/Transhipment Applicant"
        '
        'CountryToolStripMenuItem
        '
        Me.CountryToolStripMenuItem.Name = "CountryToolStripMenuItem"
        Me.CountryToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.CountryToolStripMenuItem.Text = "Country"
        '
        'ProvinceToolStripMenuItem
        '
        Me.ProvinceToolStripMenuItem.Name = "ProvinceToolStripMenuItem"
        Me.ProvinceToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ProvinceToolStripMenuItem.Text = "Province"
        '
        'PackUnitToolStripMenuItem
        '
        Me.PackUnitToolStripMenuItem.Name = "PackUnitToolStripMenuItem"
        Me.PackUnitToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.PackUnitToolStripMenuItem.Text = "Pack Unit"
        '
        'UnitToolStripMenuItem
        '
        Me.UnitToolStripMenuItem.Name = "UnitToolStripMenuItem"
        Me.UnitToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.UnitToolStripMenuItem.Text = "Unit"
        '
        'ProcessingIndicatorToolStripMenuItem
        '
        Me.ProcessingIndicatorToolStripMenuItem.Name = "ProcessingIndicatorToolStripMenuItem"
        Me.ProcessingIndicatorToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ProcessingIndicatorToolStripMenuItem.Text = "Processing Indicator"
        '
        'MessageFunctionToolStripMenuItem
        '
        Me.MessageFunctionToolStripMenuItem.Name = "MessageFunctionToolStripMenuItem"
        Me.MessageFunctionToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.MessageFunctionToolStripMenuItem.Text = "Message Function"
        '
        'ISOTypeToolStripMenuItem
        '
        Me.ISOTypeToolStripMenuItem.Name = "ISOTypeToolStripMenuItem"
        Me.ISOTypeToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ISOTypeToolStripMenuItem.Text = "ISO Type"
        '
        'ConvertToolStripMenuItem
        '
        Me.ConvertToolStripMenuItem.Name = "ConvertToolStripMenuItem"
        Me.ConvertToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ConvertToolStripMenuItem.Text = "Convert Container Type To Report"
        '
        'ท่าเรือเอกชนToolStripMenuItem
        '
        Me.ท่าเรือเอกชนToolStripMenuItem.Name = "ท่าเรือเอกชนToolStripMenuItem"
        Me.ท่าเรือเอกชนToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ท่าเรือเอกชนToolStripMenuItem.Text = "ท่าเรือเอกชน"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(345, 22)
        Me.ToolStripMenuItem5.Text = "Authority"
        '
        'BankCodeToolStripMenuItem
        '
        Me.BankCodeToolStripMenuItem.Name = "BankCodeToolStripMenuItem"
        Me.BankCodeToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.BankCodeToolStripMenuItem.Text = "Bank Code"
        '
        'ProductToolStripMenuItem
        '
        Me.ProductToolStripMenuItem.Name = "ProductToolStripMenuItem"
        Me.ProductToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ProductToolStripMenuItem.Text = "Product"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(342, 6)
        '
        'ISOPortToolStripMenuItem
        '
        Me.ISOPortToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ISOPortToolStripMenuItem1, Me.ShedNoToolStripMenuItem, Me.BerthNumberToolStripMenuItem1})
        Me.ISOPortToolStripMenuItem.Name = "ISOPortToolStripMenuItem"
        Me.ISOPortToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.ISOPortToolStripMenuItem.Text = "Group Port Data"
        '
        'ISOPortToolStripMenuItem1
        '
        Me.ISOPortToolStripMenuItem1.Name = "ISOPortToolStripMenuItem1"
        Me.ISOPortToolStripMenuItem1.Size = New System.Drawing.Size(227, 22)
        Me.ISOPortToolStripMenuItem1.Text = "ISO Port"
        '
        'ShedNoToolStripMenuItem
        '
        Me.ShedNoToolStripMenuItem.Name = "ShedNoToolStripMenuItem"
        Me.ShedNoToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ShedNoToolStripMenuItem.Text = "Shed No/ Port of Lodgement"
        '
        'BerthNumberToolStripMenuItem1
        '
        Me.BerthNumberToolStripMenuItem1.Name = "BerthNumberToolStripMenuItem1"
        Me.BerthNumberToolStripMenuItem1.Size = New System.Drawing.Size(227, 22)
        Me.BerthNumberToolStripMenuItem1.Text = "Berth Number"
        '
        'GroupTransportDataToolStripMenuItem
        '
        Me.GroupTransportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargoMovementToolStripMenuItem1, Me.ModeOfTransportToolStripMenuItem1, Me.TypeOfTransportToolStripMenuItem1, Me.CarTypeToolStripMenuItem, Me.CarLicenseToolStripMenuItem})
        Me.GroupTransportDataToolStripMenuItem.Name = "GroupTransportDataToolStripMenuItem"
        Me.GroupTransportDataToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.GroupTransportDataToolStripMenuItem.Text = "Group Transport Data"
        '
        'CargoMovementToolStripMenuItem1
        '
        Me.CargoMovementToolStripMenuItem1.Name = "CargoMovementToolStripMenuItem1"
        Me.CargoMovementToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.CargoMovementToolStripMenuItem1.Text = "Cargo Movement"
        '
        'ModeOfTransportToolStripMenuItem1
        '
        Me.ModeOfTransportToolStripMenuItem1.Name = "ModeOfTransportToolStripMenuItem1"
        Me.ModeOfTransportToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.ModeOfTransportToolStripMenuItem1.Text = "Mode of Transport"
        '
        'TypeOfTransportToolStripMenuItem1
        '
        Me.TypeOfTransportToolStripMenuItem1.Name = "TypeOfTransportToolStripMenuItem1"
        Me.TypeOfTransportToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.TypeOfTransportToolStripMenuItem1.Text = "Type of Transport"
        '
        'CarTypeToolStripMenuItem
        '
        Me.CarTypeToolStripMenuItem.Name = "CarTypeToolStripMenuItem"
        Me.CarTypeToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.CarTypeToolStripMenuItem.Text = "Car Type"
        '
        'CarLicenseToolStripMenuItem
        '
        Me.CarLicenseToolStripMenuItem.Name = "CarLicenseToolStripMenuItem"
        Me.CarLicenseToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.CarLicenseToolStripMenuItem.Text = "CarLicense"
        '
        'GroupTariffDataToolStripMenuItem
        '
        Me.GroupTariffDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TariffCodeToolStripMenuItem, Me.TariffSeqToolStripMenuItem, Me.TariffStatToolStripMenuItem})
        Me.GroupTariffDataToolStripMenuItem.Name = "GroupTariffDataToolStripMenuItem"
        Me.GroupTariffDataToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.GroupTariffDataToolStripMenuItem.Text = "Group Tariff Data"
        '
        'TariffCodeToolStripMenuItem
        '
        Me.TariffCodeToolStripMenuItem.Name = "TariffCodeToolStripMenuItem"
        Me.TariffCodeToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.TariffCodeToolStripMenuItem.Text = "Tariff Code"
        '
        'TariffSeqToolStripMenuItem
        '
        Me.TariffSeqToolStripMenuItem.Name = "TariffSeqToolStripMenuItem"
        Me.TariffSeqToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.TariffSeqToolStripMenuItem.Text = "Tariff Seq."
        '
        'TariffStatToolStripMenuItem
        '
        Me.TariffStatToolStripMenuItem.Name = "TariffStatToolStripMenuItem"
        Me.TariffStatToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.TariffStatToolStripMenuItem.Text = "Tariff Stat."
        '
        'CurrencyToolStripMenuItem
        '
        Me.CurrencyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrencyCodeToolStripMenuItem, Me.ExchangeRateToolStripMenuItem})
        Me.CurrencyToolStripMenuItem.Name = "CurrencyToolStripMenuItem"
        Me.CurrencyToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.CurrencyToolStripMenuItem.Text = "Group Currency Data"
        '
        'CurrencyCodeToolStripMenuItem
        '
        Me.CurrencyCodeToolStripMenuItem.Name = "CurrencyCodeToolStripMenuItem"
        Me.CurrencyCodeToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CurrencyCodeToolStripMenuItem.Text = "Currency Code"
        '
        'ExchangeRateToolStripMenuItem
        '
        Me.ExchangeRateToolStripMenuItem.Name = "ExchangeRateToolStripMenuItem"
        Me.ExchangeRateToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ExchangeRateToolStripMenuItem.Text = "Exchange Rate"
        '
        'OntainerMaToolStripMenuItem
        '
        Me.OntainerMaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContainerMaterialToolStripMenuItem, Me.ContainerActionToolStripMenuItem, Me.ContainerTypeToolStripMenuItem1, Me.ContainerSizeTypeToolStripMenuItem})
        Me.OntainerMaToolStripMenuItem.Name = "OntainerMaToolStripMenuItem"
        Me.OntainerMaToolStripMenuItem.Size = New System.Drawing.Size(345, 22)
        Me.OntainerMaToolStripMenuItem.Text = "Group Container Data"
        '
        'ContainerMaterialToolStripMenuItem
        '
        Me.ContainerMaterialToolStripMenuItem.Name = "ContainerMaterialToolStripMenuItem"
        Me.ContainerMaterialToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ContainerMaterialToolStripMenuItem.Text = "Container Material"
        '
        'ContainerActionToolStripMenuItem
        '
        Me.ContainerActionToolStripMenuItem.Name = "ContainerActionToolStripMenuItem"
        Me.ContainerActionToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ContainerActionToolStripMenuItem.Text = "Container Action"
        '
        'ContainerTypeToolStripMenuItem1
        '
        Me.ContainerTypeToolStripMenuItem1.Name = "ContainerTypeToolStripMenuItem1"
        Me.ContainerTypeToolStripMenuItem1.Size = New System.Drawing.Size(177, 22)
        Me.ContainerTypeToolStripMenuItem1.Text = "Container Type"
        '
        'ContainerSizeTypeToolStripMenuItem
        '
        Me.ContainerSizeTypeToolStripMenuItem.Name = "ContainerSizeTypeToolStripMenuItem"
        Me.ContainerSizeTypeToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ContainerSizeTypeToolStripMenuItem.Text = "Container Size Type"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargoTypeToolStripMenuItem, Me.IMOClassToolStripMenuItem, Me.UNNoToolStripMenuItem})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(345, 22)
        Me.ToolStripMenuItem7.Text = "Group Dangerous Data"
        '
        'CargoTypeToolStripMenuItem
        '
        Me.CargoTypeToolStripMenuItem.Name = "CargoTypeToolStripMenuItem"
        Me.CargoTypeToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.CargoTypeToolStripMenuItem.Text = "Cargo Type"
        '
        'IMOClassToolStripMenuItem
        '
        Me.IMOClassToolStripMenuItem.Name = "IMOClassToolStripMenuItem"
        Me.IMOClassToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.IMOClassToolStripMenuItem.Text = "IMO Class"
        '
        'UNNoToolStripMenuItem
        '
        Me.UNNoToolStripMenuItem.Name = "UNNoToolStripMenuItem"
        Me.UNNoToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.UNNoToolStripMenuItem.Text = "UN No"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(342, 6)
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DOToolStripMenuItem, Me.ใบลากตToolStripMenuItem, Me.ใบลากตContainerToolStripMenuItem})
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.ReportToolStripMenuItem.Text = "Report"
        Me.ReportToolStripMenuItem.Visible = False
        '
        'DOToolStripMenuItem
        '
        Me.DOToolStripMenuItem.Name = "DOToolStripMenuItem"
        Me.DOToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.DOToolStripMenuItem.Text = "D/O Report"
        '
        'ใบลากตToolStripMenuItem
        '
        Me.ใบลากตToolStripMenuItem.Name = "ใบลากตToolStripMenuItem"
        Me.ใบลากตToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ใบลากตToolStripMenuItem.Text = "ใบเปิดตู้ Container"
        '
        'ใบลากตContainerToolStripMenuItem
        '
        Me.ใบลากตContainerToolStripMenuItem.Name = "ใบลากตContainerToolStripMenuItem"
        Me.ใบลากตContainerToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ใบลากตContainerToolStripMenuItem.Text = "ใบลากตู้ Container"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserManagementToolStripMenuItem, Me.ChangePasswordToolStripMenuItem, Me.UpdateDatabaseToolStripMenuItem, Me.ReBuildIndexResponseToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(90, 20)
        Me.ToolStripMenuItem1.Text = "&Management"
        '
        'UserManagementToolStripMenuItem
        '
        Me.UserManagementToolStripMenuItem.Name = "UserManagementToolStripMenuItem"
        Me.UserManagementToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.UserManagementToolStripMenuItem.Text = "User Management"
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ChangePasswordToolStripMenuItem.Text = "Change Password"
        Me.ChangePasswordToolStripMenuItem.Visible = False
        '
        'UpdateDatabaseToolStripMenuItem
        '
        Me.UpdateDatabaseToolStripMenuItem.Name = "UpdateDatabaseToolStripMenuItem"
        Me.UpdateDatabaseToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.UpdateDatabaseToolStripMenuItem.Text = "Update Database"
        Me.UpdateDatabaseToolStripMenuItem.Visible = False
        '
        'ReBuildIndexResponseToolStripMenuItem
        '
        Me.ReBuildIndexResponseToolStripMenuItem.Name = "ReBuildIndexResponseToolStripMenuItem"
        Me.ReBuildIndexResponseToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ReBuildIndexResponseToolStripMenuItem.Text = "Re-Build Index Response"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(106, 20)
        Me.ToolStripMenuItem3.Text = "&Backup Gateway"
        Me.ToolStripMenuItem3.Visible = False
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(44, 20)
        Me.ToolStripMenuItem4.Text = "&Help"
        Me.ToolStripMenuItem4.Visible = False
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 431)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(881, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel.Text = "Status"
        '
        'MainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(881, 453)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MainMenu"
        Me.Text = "ZenneLin V.1.0.0.43"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
