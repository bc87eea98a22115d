' Resolves the XlFixedFormatQuality element on an Excel subject to a value typed as the
' fixed-format-quality type, with no data of its own. InitializeMetadata registers one
' parameterless action. The framework checks that action with CanHandle and then runs Execute,
' which writes the result to the accessor and flags it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' The MEF Export attribute publishes the class as an IElementResolver, so composition finds it
''' without manual registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlFixedFormatQualityResolver

    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Only this one action is added, so an access that passes parameters has no handler in this
    ''' resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlFixedFormatQuality"
        End Get
    End Property

    ''' <summary>
    ''' xlQualityMinimumResolver and xlQualityStandardResolver use this id as their subject, so
    ''' their constants hang off the value produced here.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFixedFormatQualityType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id

        End Get
    End Property

    ''' <summary>
    ''' Returns the same value that TypeId returns.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfixedformatquality"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlFixedFormatQualityResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlfixedformatquality"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFixedFormatQualityType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Any access that carries a parameter returns False.
            If accessor.Has0Params Then
                Return True

            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A fresh Result carrying only the type id is built on each call.
            Dim result = New Result()
            result.TypeId = ExcelXlFixedFormatQualityType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class ' action_noparam


End Class ' XlFixedFormatQualityResolver
