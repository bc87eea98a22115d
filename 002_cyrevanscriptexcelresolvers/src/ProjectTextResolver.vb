' Exposes the ProjectText property of an Excel three-D format object to the script engine, for
' both reading and assignment. InitializeMetadata registers one nested action. That action's
' CanHandle accepts the previous element in the chain only when its result carries the three-D
' format type id. Execute then either assigns the script value to the underlying object or reads
' the property back and wraps it as a tri-state result. In both cases it marks the accessor
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class ProjectTextResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The action is built with the zero value of ResolverActionAttributes. It is the only entry
    ' added to _actions, so every lookup through this resolver reaches this action.
    Dim action0 = New action_threedformat_projecttext(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action0, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "ProjectText"
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelThreeDFormatType.Id
    End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              Return OfficeMsoTriStateType.Id
          End Get
      End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.projecttext"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "projecttext"
          End Get
      End Property

      Public Class action_threedformat_projecttext
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoTriStateType.Id)
          End Sub


          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Matching depends only on the type id of the previous element's result, and any
              ' other subject returns False.
              If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                  Return True
              End If

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              If accessor.isSettingValue

        Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim obj1 = accessor.prev.result.Obj
        obj1.ProjectText = val
        ' Assignment hands on the previous result rather than the assigned value, so a following
        ' element in the chain keeps working on the same three-D format object.
        accessor.result = accessor.prev.result
        accessor.resolved = True

              Else
                  Dim obj1 = accessor.prev.result.Obj
                  Dim obj2 = obj1.ProjectText
                  accessor.result = OfficeMsoTriStateType.Result(obj2)
                  accessor.resolved = True
              End If

              Return accessor.result
          End Function
      End Class
  End Class
