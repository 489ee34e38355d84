' Generic base for Guid-keyed lookup caches. Subclasses fill m_List and m_Items in Reload, and the
' indexer loads lazily on first use or after Clear.
Imports System.Collections
Imports System.Collections.Generic
Imports SoilNET.Framework


Namespace Cache
    Public MustInherit Class Cache(Of T, TBLL)
        Protected m_Items As IDictionary(Of Guid, T)
        Protected m_List As List(Of T)

        ''' <summary>
        ''' List is not loaded lazily. It stays Nothing until Reload runs, either directly or
        ''' through the indexer.
        ''' </summary>
        Public ReadOnly Property List() As List(Of T)
            Get
                Return m_List
            End Get
        End Property
        Private _MyBLL As TBLL
        Public Property MyBLL() As TBLL
            Get
                Return _MyBLL
            End Get
            Set(ByVal value As TBLL)
                _MyBLL = value
            End Set
        End Property

        ''' <summary>
        ''' An unknown ID returns Nothing, meaning the default of T, rather than throwing.
        ''' </summary>
        Default Public ReadOnly Property Items(ByVal ID As Guid) As T
            Get
                If m_Items Is Nothing Then
                    Reload()
                End If
                If m_Items.ContainsKey(ID) Then
                    Return m_Items(ID)
                Else
                    Return Nothing
                End If

            End Get
        End Property

        Public MustOverride Sub Reload()

        ''' <summary>
        ''' Dropping both collections makes the next indexer read call Reload again.
        ''' </summary>
        Public Overridable Sub Clear()
            m_Items = Nothing
            m_List = Nothing
        End Sub

    End Class

End Namespace
