' Exposes the RetrieveInOfficeUILang property of an OLE DB connection as a script element that can
' be read or assigned. One nested action is registered, and its CanHandle accepts the element only
' when the preceding result is an OLE DB connection. Execute assigns or reads the property
' depending on accessor.isSettingValue. The resolver's ResultTypeIds and the action's constructor
' both name the Boolean type, which describes what a read yields.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class RetrieveInOfficeUILangResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub
       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim action = New action_oledbconnection_retrieveinofficeuilang(New ResolverActionAttributes())
           ' This single action covers both reading and writing; the direction is decided inside
           ' Execute, not by separate actions.
           _actions.Add(action)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "RetrieveInOfficeUILang"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelOLEDBConnectionType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.BooleanType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' Id is shared and returned unchanged by TypeId, so both give the same
               ' script-facing string.
               Return "excel.retrieveinofficeuilang"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "retrieveinofficeuilang"
           End Get
       End Property

       Public Class action_oledbconnection_retrieveinofficeuilang
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, cyrevan.script.common.BooleanType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' The type match is made on the previous element's result, so the connection must
               ' be produced earlier in the chain.
               Return accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' isSettingValue selects the assignment path; otherwise the current value is read.
               If accessor.isSettingValue Then
                   ' The new value is taken from accessor.value.BooleanVal and passed through
                   ' ScriptUtils.UndoubleQuotes before being assigned.
                   Dim objvalue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                   Dim subject = accessor.prev.result.Obj
                   subject.RetrieveInOfficeUILang = objvalue
                   ' After an assignment, the element evaluates to the connection itself rather
                   ' than the new value, so the result still carries the OLE DB connection type
                   ' id.
                   accessor.result = accessor.prev.result
                   accessor.resolved = True
               Else
                   Dim subject = accessor.prev.result.Obj
                   Dim objresult = subject.RetrieveInOfficeUILang
                   ' On a read, the property value is wrapped as a Boolean result.
                   accessor.result = cyrevan.script.common.BooleanType.Result(objresult)
                   accessor.resolved = True
               End If
               Return accessor.result
           End Function
       End Class
   End Class
