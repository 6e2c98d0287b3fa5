' Stand-in for the NetOffice core library (namespace NetOffice): the base of every wrapper.
' In the real library a wrapper holds a COM proxy; here each wrapper is (or holds) an object of
' the in-memory Excel kept in ExcelApi/*.vb, so "the same object" means the same model object.
Imports System.Runtime.CompilerServices

Namespace NetOffice

    ''' <summary>What every wrapper offers.</summary>
    Public Interface ICOMObject
        Inherits IDisposable
        ReadOnly Property UnderlyingObject As Object
        ReadOnly Property ParentObject As ICOMObject
        ReadOnly Property IsDisposed As Boolean
        Sub DisposeChildInstances()
    End Interface

    ''' <summary>
    ''' Base of all wrappers. Two wrappers are equal (also with =) when they stand for the same
    ''' model object.
    ''' </summary>
    Public Class COMObject
        Implements ICOMObject

        Private ReadOnly _parentObject As ICOMObject
        Private _isDisposed As Boolean

        Protected Sub New(parentObject As ICOMObject)
            _parentObject = parentObject
        End Sub

        Public ReadOnly Property ParentObject As ICOMObject Implements ICOMObject.ParentObject
            Get
                Return _parentObject
            End Get
        End Property

        ''' <summary>The model object behind this wrapper (the wrapper itself for most classes).</summary>
        Public Overridable ReadOnly Property UnderlyingObject As Object Implements ICOMObject.UnderlyingObject
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property IsDisposed As Boolean Implements ICOMObject.IsDisposed
            Get
                Return _isDisposed
            End Get
        End Property

        ''' <summary>The model keeps no child proxies, so there is nothing to release.</summary>
        Public Overridable Sub DisposeChildInstances() Implements ICOMObject.DisposeChildInstances
        End Sub

        ''' <summary>Releases the wrapper; the model object it stands for stays as it is.</summary>
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            DisposeChildInstances()
            _isDisposed = True
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As COMObject = TryCast(obj, COMObject)
            If other Is Nothing Then Return False
            If Object.ReferenceEquals(Me, other) Then Return True
            Return Object.ReferenceEquals(UnderlyingObject, other.UnderlyingObject)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return RuntimeHelpers.GetHashCode(UnderlyingObject)
        End Function

        Public Shared Operator =(left As COMObject, right As COMObject) As Boolean
            If left Is Nothing Then Return right Is Nothing
            If right Is Nothing Then Return False
            Return left.Equals(right)
        End Operator

        Public Shared Operator <>(left As COMObject, right As COMObject) As Boolean
            Return Not (left = right)
        End Operator
    End Class

End Namespace

Namespace NetOffice.CollectionsGeneric
    ' Imported by the add-in (AppModule.vb); none of its members are called.
    Friend Module CollectionsGenericPlaceholder
    End Module
End Namespace
