Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
''' <summary>
''' Holds one project-wide FactoryPUB instance, created on the module's first use.
''' </summary>
Module CAD_MAIN_Module
	
	' 2019/07/16 Inserted
	Public PUBcreater As New FactoryPUB
	
End Module
