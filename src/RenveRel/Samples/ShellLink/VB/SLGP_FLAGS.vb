' Combinable bit flags that select how a shell link path is returned.
Imports System

Namespace RenveRel.Samples.ShellLink.VB
	<Flags()> _
	Public Enum SLGP_FLAGS
		SLGP_SHORTPATH = 1
		SLGP_UNCPRIORITY = 2
		SLGP_RAWPATH = 4
	End Enum
End Namespace
