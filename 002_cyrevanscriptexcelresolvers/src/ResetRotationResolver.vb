' Exposes a script element that calls ResetRotation on a 3-D format object and evaluates to the
' empty result. The class is exported through MEF as an IElementResolver. InitializeMetadata
' registers one nested action, and Name, TypeId and the subject and result type ids describe the
' element to the rest of the program. At run time the action's CanHandle looks at the type of the
' preceding element's result, and Execute works on the object that result wraps. An element
' producing a 3-D format must therefore come before this one in the chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class ResetRotationResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim action = New action_threedformat_resetrotation(New ResolverActionAttributes())
           ' This is the only action in _actions, so 3-D format is the single subject served,
           ' matching SubjectTypeIds.
           _actions.Add(action)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "ResetRotation"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelThreeDFormatType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.EmptyType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' Script-facing id, separate from the display Name; TypeId returns this same
               ' string.
               Return "excel.resetrotation"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "resetrotation"
           End Get
       End Property

       Public Class action_threedformat_resetrotation
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, cyrevan.script.common.EmptyType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Matching is purely by the previous element's result type id, so accessor.prev and
               ' its result must already be set when this is called.
               Return accessor.prev.result.TypeId = ExcelThreeDFormatType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim subject = accessor.prev.result.Obj
               subject.ResetRotation()
               ' Nothing from the ResetRotation call is kept. The element becomes the empty result
               ' and is flagged resolved so the caller treats it as done.
               accessor.result = EmptyType.Result()
               accessor.resolved = True
               Return accessor.result
           End Function
       End Class
   End Class
