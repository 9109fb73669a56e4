''' <summary>
''' What a text box edits: a config file (0) or a variable (1).
''' </summary>
Friend Enum TextboxPurpose
	ConfigFileEditor
	VariableEditor
End Enum
