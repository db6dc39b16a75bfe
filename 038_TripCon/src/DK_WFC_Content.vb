''' <summary>
''' Translates six-character weather report codes into the database's eWettercode enum, then
''' classifies each code by report type and by sea area. StringToCode is the entry step: it turns a
''' raw string into an enum value. GetBerichtstyp and GetSeegebiet each look that value up on their
''' own. All three methods are shared and keep no state, so they can be called in any order. The
''' same nineteen codes appear in all three Select blocks, so a new code must be added to each
''' block, or it falls through to that block's default branch.
''' </summary>
Friend Class DK_WFC_Content

#Region "Class variables & constants"
   Private Shared Prefix As String = "DK_WFC_Content"
#End Region

#Region "Class constructors/decomstructors"
   Friend Sub New()
   End Sub
#End Region

#Region "Class properties"
#End Region

#Region "Class methods"

#End Region

#Region "Class helper functions"
   ''' <summary>
   ''' Byte-Codes zu TripCon-Wetterbericht-Codes konvertieren
   ''' </summary>
   Friend Shared Function StringToCode(Code As String) As OBLEVIO.DBConnector.def.eWettercode
      Dim RetVal As OBLEVIO.DBConnector.def.eWettercode
      ' The whole string must match one of the listed codes, so surrounding spaces or extra
      ' characters give no match; whether letter case matters depends on the project's Option
      ' Compare setting.
      Select Case Code
         ' For example "FQMM60" becomes FQMM60, which GetBerichtstyp then reports as Vorhersage
         ' and GetSeegebiet as West.
         Case "FQEN55" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQEN55
         Case "FQEN50" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQEN50
         Case "FQEN51" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQEN51
         Case "FEBQ52" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FEBQ52
         Case "FEEN53" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FEEN53
         Case "FQMM60" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQMM60
         Case "FEMM54" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FEMM54
         Case "FQMM58" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQMM58
         Case "FQMM59" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQMM59
         Case "WODL45" : RetVal = OBLEVIO.DBConnector.def.eWettercode.WODL45
         Case "SXEN40" : RetVal = OBLEVIO.DBConnector.def.eWettercode.SXEN40
         Case "SXMM41" : RetVal = OBLEVIO.DBConnector.def.eWettercode.SXMM41
         Case "FQEW57" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQEW57
         Case "FQNT56" : RetVal = OBLEVIO.DBConnector.def.eWettercode.FQNT56
         Case "NODL40" : RetVal = OBLEVIO.DBConnector.def.eWettercode.NODL40
         Case "NOXX50" : RetVal = OBLEVIO.DBConnector.def.eWettercode.NOXX50
         Case "WWXX60" : RetVal = OBLEVIO.DBConnector.def.eWettercode.WWXX60
         Case "WOEN69" : RetVal = OBLEVIO.DBConnector.def.eWettercode.WOEN69
         Case "WOBQ61" : RetVal = OBLEVIO.DBConnector.def.eWettercode.WOBQ61
         ' A string that matches none of the listed codes yields UNKNOWN instead of raising an
         ' error, so callers can detect unrecognised input by comparing the result with UNKNOWN.
         Case Else : RetVal = OBLEVIO.DBConnector.def.eWettercode.UNKNOWN
      End Select
      Return (RetVal)
   End Function

   ''' <summary>
   ''' Classifies a code as Vorhersage, Situation, TagesAussicht or Warnung; for example SXMM41
   ''' gives TagesAussicht, WWXX60 gives Situation and NODL40 gives Warnung.
   ''' </summary>
   Friend Shared Function GetBerichtstyp(Wettercode As OBLEVIO.DBConnector.def.eWettercode) As OBLEVIO.DBConnector.def.eWetterberichtstyp
      Select Case Wettercode
         Case OBLEVIO.DBConnector.def.eWettercode.FQEN55 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FQEN50 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FQEN51 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FEBQ52 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FEEN53 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FQMM60 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FEMM54 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FQMM58 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FQMM59 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.WODL45 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Situation)
         Case OBLEVIO.DBConnector.def.eWettercode.SXEN40 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.TagesAussicht)
         Case OBLEVIO.DBConnector.def.eWettercode.SXMM41 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.TagesAussicht)
         Case OBLEVIO.DBConnector.def.eWettercode.FQEW57 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.FQNT56 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Vorhersage)
         Case OBLEVIO.DBConnector.def.eWettercode.NODL40 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Warnung)
         Case OBLEVIO.DBConnector.def.eWettercode.NOXX50 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Warnung)
         Case OBLEVIO.DBConnector.def.eWettercode.WWXX60 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Situation)
         Case OBLEVIO.DBConnector.def.eWettercode.WOEN69 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Situation)
         Case OBLEVIO.DBConnector.def.eWettercode.WOBQ61 : Return (OBLEVIO.DBConnector.def.eWetterberichtstyp.Situation)
      End Select
      ' Codes with no case above, UNKNOWN included, reach this line and return -1 converted to
      ' eWetterberichtstyp rather than one of the four types above, so callers should test for it
      ' before using the result.
      Return (-1)
   End Function

   ''' <summary>
   ''' Maps a code to its sea area; for example FQMM60 gives West, FQEW57 gives Süd, FQNT56 gives
   ''' Ost, and NODL40, NOXX50 and WWXX60 give Supra.
   ''' </summary>
   Friend Shared Function GetSeegebiet(Wettercode As OBLEVIO.DBConnector.def.eWettercode) As OBLEVIO.DBConnector.def.eWetterRevier
      Select Case Wettercode
         Case OBLEVIO.DBConnector.def.eWettercode.FQEN55 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.FQEN50 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.FQEN51 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.FEBQ52 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.FEEN53 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.FQMM60 : Return (OBLEVIO.DBConnector.def.eWetterRevier.West)
         Case OBLEVIO.DBConnector.def.eWettercode.FEMM54 : Return (OBLEVIO.DBConnector.def.eWetterRevier.West)
         Case OBLEVIO.DBConnector.def.eWettercode.FQMM58 : Return (OBLEVIO.DBConnector.def.eWetterRevier.West)
         Case OBLEVIO.DBConnector.def.eWettercode.FQMM59 : Return (OBLEVIO.DBConnector.def.eWetterRevier.West)
         Case OBLEVIO.DBConnector.def.eWettercode.WODL45 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.SXEN40 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.SXMM41 : Return (OBLEVIO.DBConnector.def.eWetterRevier.West)
         Case OBLEVIO.DBConnector.def.eWettercode.FQEW57 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Süd)
         Case OBLEVIO.DBConnector.def.eWettercode.FQNT56 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Ost)
         Case OBLEVIO.DBConnector.def.eWettercode.NODL40 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Supra)
         Case OBLEVIO.DBConnector.def.eWettercode.NOXX50 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Supra)
         Case OBLEVIO.DBConnector.def.eWettercode.WWXX60 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Supra)
         Case OBLEVIO.DBConnector.def.eWettercode.WOEN69 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
         Case OBLEVIO.DBConnector.def.eWettercode.WOBQ61 : Return (OBLEVIO.DBConnector.def.eWetterRevier.Nord)
      End Select
      ' Unlisted codes, UNKNOWN included, end here and return the eWetterRevier value 0. This
      ' differs from the -1 fallback used by GetBerichtstyp, so a check written for one method's
      ' result does not carry over to the other.
      Return (0)
   End Function
#End Region

End Class
