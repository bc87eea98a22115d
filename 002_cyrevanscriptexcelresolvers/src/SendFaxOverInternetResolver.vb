' Lets a script send an Excel workbook as a fax over the internet, passing up to three arguments
' through to the workbook's own method. The MEF-exported resolver registers one action whose
' parameter list declares Recipients, Subject and ShowMessage in that order. Execute maps the
' number of supplied arguments onto a call with the same number of values. The result handed back
' is the previous step's workbook, so a script can keep working on the same workbook after the
' send.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SendFaxOverInternetResolver
  Inherits AbstractExcelResolver

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "SendFaxOverInternet"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelWorkbookType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return EmptyType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.sendfaxoverinternet"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "sendfaxoverinternet"
    End Get
  End Property

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_workbook_sendfaxoverinternet(0)
    ' Declaration order matches the positions Execute uses: param1 is passed first, so it lines up
    ' with Recipients, then Subject, then ShowMessage.
    Dim param1 = New ElementResolverParameter("Recipients", ObjectType.Id, False)
    act1.Add(param1)
    Dim param2 = New ElementResolverParameter("Subject", ObjectType.Id, False)
    act1.Add(param2)
    Dim param3 = New ElementResolverParameter("ShowMessage", ObjectType.Id, False)
    act1.Add(param3)
    _actions.Add(act1)
  End Sub

  Public Class action_workbook_sendfaxoverinternet
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Each branch parses only the arguments that are present and calls the method with exactly
      ' that many. For example, a script giving two arguments results in
      ' SendFaxOverInternet(param1, param2), and no third value is passed.
      If accessor.Has0Params() Then
        Dim obj1 = accessor.prev.result.Obj()

        ' SendFaxOverInternet
        obj1.SendFaxOverInternet()

        ' The workbook itself is stored as the result rather than an empty value, even though
        ' ResultTypeIds names EmptyType, so chaining continues on the same workbook.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has1Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

        ' SendFaxOverInternet
        obj1.SendFaxOverInternet(param1)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has2Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

        ' SendFaxOverInternet
        obj1.SendFaxOverInternet(param1, param2)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has3Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)

        ' SendFaxOverInternet
        obj1.SendFaxOverInternet(param1, param2, param3)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      End If
      ' If no count check matches, nothing is sent, resolved is left as it was, and whatever
      ' accessor.result already held is returned.
      Return accessor.result
    End Function
  End Class
End Class
