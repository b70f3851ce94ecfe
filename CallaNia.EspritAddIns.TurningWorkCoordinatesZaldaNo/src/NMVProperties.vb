Imports System

''' <summary>
''' Holds settings shown in a property grid, grouped by Category.
''' </summary>
Public Class NMVProperties

    ''' <summary>
    ''' Attribute arguments must be compile-time constants, hence Const.
    ''' </summary>
    Const WCName As String = ""

    ''' <summary>
    ''' Standard Work Coordinate Number used to ZERO axes
    ''' </summary>

    ''' <exclude/>
    <System.ComponentModel.Category(WCName)>
    <System.ComponentModel.ReadOnly(False)>
    Public Property StandardNumber() As Integer
        Get
        End Get
        Set(value As Integer)
        End Set
    End Property

End Class
