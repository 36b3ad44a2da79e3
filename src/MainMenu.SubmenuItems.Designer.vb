Partial Class MainMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents VesselScheduleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShipAgentOperatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContainerListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MasterSeaCargoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelManifestToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManifestExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VesselScheduleToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShipAgentOperatorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContainerListToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MasterSeaCargoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelManifestToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReBuildIndexResponseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangeManifestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransshipmentMessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContainerMaterialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContainerActionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContainerTypeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IMOClassToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UNNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ISOPortToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShedNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurrencyCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExchangeRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BerthNumberToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupTransportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargoMovementToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeOfTransportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TypeOfTransportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BankCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargoTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CarTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupTariffDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TariffCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TariffSeqToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TariffStatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplicantProfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
