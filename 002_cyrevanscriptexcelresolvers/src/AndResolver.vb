' Exports, through MEF, an Excel element resolver whose single action takes a worksheet-function
' value and yields a Boolean. InitializeMetadata builds that action with thirty parameters named
' Arg1 to Arg30 and stores it in the inherited _actions list. The property overrides supply the
' resolver's name, subject and result type ids, type id and image key. The nested action class
' accepts a step only when the previous result carries the worksheet-function type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Partial Public Class AndResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The action's constructor already fixes its name and type ids, so this method only has to
    ' supply the attributes and the parameter list.
    Dim o As New action_worksheetfunction_and(ResolverActionAttributes.None)
    With o
      ' Parameters go in one at a time, Arg1 through Arg30. Each takes ObjectType.Id and the same
      ' False flag, so the parameters differ only by name and position.
      .Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
      .Add(New ElementResolverParameter("Arg30", ObjectType.Id, False))
    End With
    ' The action is exposed through the inherited _actions collection; if it is never added here,
    ' the resolver has no action to offer.
    _actions.Add(o)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "And"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This subject type id matches the input type id that the action passes to its base
      ' constructor.
      Return ExcelWorksheetFunctionType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return cyrevan.script.common.BooleanType.Id
    End Get
  End Property

  ''' <summary>
  ''' The shared Id can be read without an instance, and TypeId returns this same value, so both
  ''' always agree.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.and"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "and"
    End Get
  End Property

End Class

Partial Public Class AndResolver
  Partial Public Class action_worksheetfunction_and
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' The resolver's subject and result type ids appear here in the same order, keeping the
      ' action and the resolver consistent.
      MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

      ' Only the previous result's type id decides the outcome, and resolver, scope and context
      ' are ignored. For example, a previous result typed BooleanType.Id gives False.
      If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
        Return True
      Else
        Return False
      End If

    End Function

  End Class

End Class
