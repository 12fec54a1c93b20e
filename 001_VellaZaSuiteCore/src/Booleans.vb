''' <summary>
''' A Boolean that may also take its value from a parent setting.
''' </summary>
Public Enum InheritableBoolean
	[False]
	[True]
	Inherit
End Enum

''' <summary>
''' A Boolean that may also be left for the program to decide.
''' </summary>
Public Enum AutoBoolean
	[False]
	[True]
	Auto
End Enum
