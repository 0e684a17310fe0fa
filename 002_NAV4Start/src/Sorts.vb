Option Compare Text

Module Sorts

    'assumes zero indexed lists (first index = 0)  
    Sub QSort_str(ByRef inp_lst() As String, ByRef out_inds() As Integer, _
        ByVal lwrb As Integer, ByVal uprb As Integer)
        Try

            Dim lw As Integer = lwrb
            Dim hgh As Integer = uprb
            ' The pivot value is copied, so it stays fixed while swaps move elements.
            Dim mid As String = inp_lst((lwrb + uprb) \ 2) 'Mid is pivot (midpoint)  
            Do Until (Not lw <= hgh)
                ' The bound checks keep both scans inside lwrb to uprb.
                Do While (inp_lst(lw) < mid And lw < uprb)
                    lw += 1
                Loop
                Do While (mid < inp_lst(hgh) And hgh > lwrb)
                    hgh -= 1
                Loop
                If Not (lw > hgh) Then
                    Dim swap_str As String = inp_lst(lw)
                    inp_lst(lw) = inp_lst(hgh)
                    inp_lst(hgh) = swap_str
                    Dim swap_int = out_inds(lw)
                    out_inds(lw) = out_inds(hgh)
                    out_inds(hgh) = swap_int
                    lw += 1
                    hgh -= 1
                End If
            Loop
            If lwrb < hgh Then
                QSort_str(inp_lst, out_inds, lwrb, hgh)
            End If
            If lw < uprb Then
                QSort_str(inp_lst, out_inds, lw, uprb)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' inds is reallocated and filled with 0 to n, so the caller's contents are discarded.
    ''' Afterwards inds(i) is the original index of the i-th smallest string: {"b","c","a"} gives
    ''' {2,0,1}.
    ''' </summary>
    Sub Sort_strs(ByRef strs() As String, ByRef inds() As Integer)
        'returns sorted index list of input strings  


        Try
            'sort list of strings   
            'and get list of indexes so the original list can be
            'ordered after the sort, depending on sort direc
            Dim lwr As Integer = 0
            Dim upr As Integer = strs.GetUpperBound(0)
            ReDim inds(upr)
            For i As Integer = 0 To upr
                inds(i) = i
            Next

            Select Case upr - lwr
                Case 0 'already sorted if one item  
                ' With two items, only inds is swapped and strs stays unsorted, so order must be
                ' read from inds.
                Case 1 'if two items out of order
                    If strs(lwr) > strs(upr) Then
                        inds(lwr) = upr
                        inds(upr) = lwr
                    End If
                Case Else 'anything more than 2 items needs sorting  
                    QSort_str(strs, inds, lwr, upr)
            End Select


        Catch
            Throw
        End Try
    End Sub
End Module
