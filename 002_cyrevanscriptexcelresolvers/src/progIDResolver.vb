' Reads the progID property from four kinds of Excel object (add-ins, OLE formats, OLE objects and
' smart tag recognizers) and returns it to scripts as a string. InitializeMetadata registers one
' nested action per kind, in that order. SubjectTypeIds lists the matching four type ids joined by
' commas. Each action's CanHandle accepts only the type id of its own kind, so the type of the
' previous element's result picks the action that runs. All four Execute methods have the same
' body: they read progID from the previous object, convert it with CStr, wrap it as a string
' result and mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class progIDResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' All four actions get the zero value of ResolverActionAttributes. The order in which they are
  ''' added sets their position in _actions.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_addin_progid(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action0, IElementResolverAction))
    Dim action1 = New action_oleformat_progid(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action1, IElementResolverAction))
    Dim action2 = New action_oleobject_progid(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action2, IElementResolverAction))
    Dim action3 = New action_smarttagrecognizer_progid(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action3, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "progID"
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' The ids appear in the same order as the actions registered in InitializeMetadata. A new
      ' kind would go into both places to keep the metadata and the actions aligned.
      Return ExcelAddInType.Id + "," + ExcelOLEFormatType.Id + "," + ExcelOLEObjectType.Id + "," + ExcelSmartTagRecognizerType.Id
    End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              Return StringType.Id
          End Get
      End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.progid"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "progid"
          End Get
      End Property

      ''' <summary>
      ''' Handles add-in subjects. The three classes that follow repeat the same pattern with a
      ''' different subject name and type id.
      ''' </summary>
      Public Class action_addin_progid
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("addin", attributes, ExcelAddInType.Id, StringType.Id)
          End Sub


          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Each action tests the previous result's type id against exactly one subject type,
              ' so a result matching none of the four is rejected by all of them.
              If accessor.prev.result.TypeId = ExcelAddInType.Id Then
                  Return True
              End If

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' There is no isSettingValue branch in any of the four actions, so progID is only
              ' ever read through this resolver.
              Dim obj1 = accessor.prev.result.Obj
              Dim obj2 = obj1.progID
              ' The value is converted with CStr to match the StringType result id declared for
              ' the resolver.
              accessor.result = StringType.Result(CStr(obj2))
              accessor.resolved = True
              Return accessor.result
          End Function
      End Class
      ''' <summary>
      ''' This runs the same read-only lookup as the add-in action and is selected when the previous
      ''' result has the OLE format type id.
      ''' </summary>
      Public Class action_oleformat_progid
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("oleformat", attributes, ExcelOLEFormatType.Id, StringType.Id)
          End Sub


          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              If accessor.prev.result.TypeId = ExcelOLEFormatType.Id Then
                  Return True
              End If

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              Dim obj1 = accessor.prev.result.Obj
              Dim obj2 = obj1.progID
              accessor.result = StringType.Result(CStr(obj2))
              accessor.resolved = True
              Return accessor.result
          End Function
      End Class
      ''' <summary>
      ''' This runs the same read-only lookup as the add-in action and is selected when the previous
      ''' result has the OLE object type id.
      ''' </summary>
      Public Class action_oleobject_progid
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, StringType.Id)
          End Sub


          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                  Return True
              End If

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              Dim obj1 = accessor.prev.result.Obj
              Dim obj2 = obj1.progID
              accessor.result = StringType.Result(CStr(obj2))
              accessor.resolved = True
              Return accessor.result
          End Function
      End Class
      ''' <summary>
      ''' This runs the same read-only lookup as the add-in action and is selected when the previous
      ''' result has the smart tag recognizer type id.
      ''' </summary>
      Public Class action_smarttagrecognizer_progid
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("smarttagrecognizer", attributes, ExcelSmartTagRecognizerType.Id, StringType.Id)
          End Sub


          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              If accessor.prev.result.TypeId = ExcelSmartTagRecognizerType.Id Then
                  Return True
              End If

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              Dim obj1 = accessor.prev.result.Obj
              Dim obj2 = obj1.progID
              accessor.result = StringType.Result(CStr(obj2))
              accessor.resolved = True
              Return accessor.result
          End Function
      End Class
  End Class
