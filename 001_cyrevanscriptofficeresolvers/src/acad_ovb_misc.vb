Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "IOVBExtension interface"

#End Region

#Region "ScriptExecute interface"

#End Region
