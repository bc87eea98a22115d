' Lets a script send an Excel workbook out for review with up to four arguments forwarded to the
' workbook's own method. The MEF-exported resolver registers one action declaring Recipients,
' Subject, ShowMessage and IncludeAttachment in that order, and this order is the positional order
' Execute uses. Execute checks the argument count from zero to four and makes a call with exactly
' that many parsed values. The previous step's workbook is handed back as the result, which keeps
' later elements working on the same workbook.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SendForReviewResolver
  Inherits AbstractExcelResolver

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "SendForReview"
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
      Return "excel.sendforreview"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "sendforreview"
    End Get
  End Property

  Protected Overrides Sub InitializeMetadata()
    Dim act1 = New action_workbook_sendforreview(0)
    ' The order of the Add calls matters: the first script argument is passed first to
    ' SendForReview, so it pairs with Recipients, and the fourth pairs with IncludeAttachment.
    Dim param1 = New ElementResolverParameter("Recipients", ObjectType.Id, False)
    act1.Add(param1)
    Dim param2 = New ElementResolverParameter("Subject", ObjectType.Id, False)
    act1.Add(param2)
    Dim param3 = New ElementResolverParameter("ShowMessage", ObjectType.Id, False)
    act1.Add(param3)
    Dim param4 = New ElementResolverParameter("IncludeAttachment", ObjectType.Id, False)
    act1.Add(param4)
    _actions.Add(act1)
  End Sub

  Public Class action_workbook_sendforreview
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
      ' Branches go from the fewest arguments to the most. Each branch runs
      ' ScriptUtils.ParseAccessorParam on every supplied argument before the call, so a script
      ' with three arguments leads to SendForReview(param1, param2, param3) and the fourth value
      ' is never passed.
      If accessor.Has0Params() Then
        Dim obj1 = accessor.prev.result.Obj()

        ' SendForReview
        obj1.SendForReview()

        ' Although the declared result type is EmptyType, the workbook from the previous step is
        ' kept as the result so the chain can go on from it.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has1Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

        ' SendForReview
        obj1.SendForReview(param1)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has2Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

        ' SendForReview
        obj1.SendForReview(param1, param2)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has3Params() Then
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)

        ' SendForReview
        obj1.SendForReview(param1, param2, param3)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf accessor.Has4Params() Then
        ' This branch is the only one that passes IncludeAttachment, which is why all four
        ' positional values must be supplied to set it.
        Dim obj1 = accessor.prev.result.Obj()
        Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

        ' SendForReview
        obj1.SendForReview(param1, param2, param3, param4)

        accessor.result = accessor.prev.result
        accessor.resolved = True
      End If
      ' When none of the count checks match, no review is sent, resolved is not set here, and the
      ' existing accessor.result is returned unchanged.
      Return accessor.result
    End Function
  End Class
End Class
