' Holds the shared addon descriptor and the template-folder setting whose default is built from
' that descriptor's data folder, so the descriptor must be declared first.
Imports Fenmelix.ACTExpoTools
Imports Fenmelix.ACTExpoTools.FenmelixAddon
Imports Fenmelix.ACTExpoTools.ApplicationSettings
Module modAddon
    Public ThisAddon As New FenmelixAddon("Advanced Excel Templates II", 925, ActVersion.Version12, "", "")

    'Default setting for template folder
    Friend TEMPLATE_FOLDER As New StringSetting("DefaultTemplateLocation", ThisAddon.DataFolder & "\Templates")
End Module
