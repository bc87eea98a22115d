Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "Multileadersoft1 interface"

#End Region

#Region "Rubberbandsoft1 interface"

#End Region
