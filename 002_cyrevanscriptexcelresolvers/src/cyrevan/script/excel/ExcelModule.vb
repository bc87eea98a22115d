' Declares an empty public module ExcelModule in the cyrevan.script.excel namespace.
Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

Namespace Global.cyrevan.script.excel
  Public Module ExcelModule

  End Module
End Namespace
