' Lets a script read the AllowFormattingRows flag of an Excel protection object as a boolean. The
' nested action accepts only a protection-typed previous result in CanHandle. In Execute it reads
' the flag from the wrapped object, stores a boolean result on the accessor and marks it resolved.
' InitializeMetadata registers the action, and the properties supply the name, type ids, id and
' image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF publishes this class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AllowFormattingRowsResolver
    Inherits AbstractExcelResolver

    Public class action_protection_allowformattingrows
        Inherits ElementResolverAction

        Public Sub New ( attributes as ResolverActionAttributes )
            MyBase.New("protection", attributes, ExcelProtectionType.Id, BooleanType.Id)
        End Sub
    
        Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
            ' False for every type id other than the protection type.
            If accessor.prev.result.TypeId = ExcelProtectionType.Id Then return true
            return false
        End Function
    
        Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) as Object
            ' Read-only path: isSettingValue is never examined, so assignments also read.
            Dim element = accessor.prev.result.Obj
            Dim val = element.AllowFormattingRows
            accessor.result = BooleanType.Result(val)
            accessor.resolved = true
            Return accessor.Result
        End Function
    
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The single action is created with attributes 0 and placed in _actions.
        Dim action_protection_allowformattingrows as new action_protection_allowformattingrows(0)
        _actions.Add(action_protection_allowformattingrows)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            return "AllowFormattingRows"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            return ExcelProtectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can get the id without an instance; TypeId mirrors it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            return "excel.allowformattingrows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "allowformattingrows"
        End Get
    End Property

End Class
