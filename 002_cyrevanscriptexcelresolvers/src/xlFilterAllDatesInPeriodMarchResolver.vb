' Resolves the member xlFilterAllDatesInPeriodMarch, taken without arguments on a dynamic filter
' criteria value, to the integer 23. The outer class returns constant metadata, and its single
' nested action accepts only the zero-parameter form and records the number on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' MEF discovers it through the Export as IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodMarchResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Registered ReadOnly because the result is a fixed value.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodMarch"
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
    ''' Shared id string, returned again by the TypeId override.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodmarch"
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
            ' Subject and result ids repeat the outer SubjectTypeIds and ResultTypeIds and must
            ' stay aligned.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id )
        End Sub

      Public Overrides Function CanHandle(resolver as IElementResolver, scope as Scope, context as ElementContext,accessor as ElementAccessor) As Boolean
            ' Any argument makes CanHandle return False.
            If accessor.Has0Params Then
              return True
            End If

            Return False
       End Function

       Public Overrides Function Execute(resolver as IElementResolver, scope as Scope, context as ElementContext, accessor as ElementAccessor) As Object
            
            ' Always 23; none of the inputs is read.
            accessor.result=IntegerType.Result (23)
            ' Resolved is set only after the result is in place, and that result is returned.
            accessor.resolved=true
            Return accessor.result
        End Function

    End Class
End Class
