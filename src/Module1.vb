Option Strict On
Option Explicit On
Module Module1
	''' <summary>
	''' Module-level field, reachable by name from any code in this namespace.
	''' </summary>
	Public INIAcc As INIAccess
End Module
