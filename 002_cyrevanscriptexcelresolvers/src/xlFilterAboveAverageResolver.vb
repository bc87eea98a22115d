' Resolves the no-argument member xlFilterAboveAverage on a dynamic filter criteria value to the
' fixed integer 33. Its subject type is the result type of XlDynamicFilterCriteriaResolver, so it
' is reached through that value. One nested action checks arity and writes the constant into the
' accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported through MEF as an IElementResolver so the container picks it up with its siblings.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAboveAverageResolver
   Inherits AbstractExcelResolver


   Protected Overrides Sub InitializeMetadata()
       ' The single action is flagged ReadOnly; the member yields a constant and has nothing to
       ' assign.
       _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


   End Sub

   Public Overrides ReadOnly Property Name As String
       Get
           Return "xlFilterAboveAverage"
       End Get
   End Property


   Public Overrides ReadOnly Property ResultTypeIds As String
       Get
           Return IntegerType.Id
       End Get
   End Property

   Public Overrides ReadOnly Property SubjectTypeIds As String
       Get
           Return ExcelXlDynamicFilterCriteriaType.Id
       End Get
   End Property

   ''' <summary>
   ''' Shared so the id is reachable without an instance; TypeId returns it unchanged.
   ''' </summary>
   Public Overloads Shared ReadOnly Property Id As String
       Get
           Return "excel.xldynamicfiltercriteria.xlfilteraboveaverage"
       End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
       Get
           Return Id
       End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
       Get
           Return "constant"
       End Get
   End Property

    Public Class action_noparam
       Inherits ElementResolverAction

       Public Sub New(attributes As ResolverActionAttributes)
           ' These subject and result ids repeat SubjectTypeIds and ResultTypeIds and must stay in
           ' step with them.
           MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
       End Sub

       Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
           ' Zero parameters is the only accepted shape.
           If accessor.Has0Params Then
               Return True
           End If

           Return False
       End Function

       Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

           ' Always 33; subject, scope and context are never read.
           accessor.result = IntegerType.Result(33)
           ' Marks the accessor resolved after setting its result, then returns that same object.
           accessor.resolved = True
           Return accessor.result
       End Function

   End Class
End Class
