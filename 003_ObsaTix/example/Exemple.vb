' Exemple : planification, chrono, outils de grille et géocodage d'ObsaTix.
' Usage : ObsaTixExemple.exe ["adresse à géocoder"] [/fenetre]
Module Exemple
    Sub Main(args As String())
        Dim Chrono As New clsChrono(True)

        ' Planification : toutes les 2 heures du lundi au vendredi, de 08:00 à 18:00
        Dim Prop As New ExecutionProperties With {.FreqScan = 2, .ExecIntervalType = ExecutionProperties.Interval_Type.heures,
            .ExecPlanifDay = "Lundi|Mardi|Mercredi|Jeudi|Vendredi", .PlanifTime = "08:00-18:00"}
        Console.WriteLine(Prop.ToString & " : exécutable maintenant = " & Prop.isExecutable)
        ' Réglages enregistrés (la date d'exécution est mise à jour à chaque réponse positive)
        Dim Planif As New clsPlanifTools("ObsaTixExemple", "Planification", "Tache", True, True)
        If Array.IndexOf(args, "/fenetre") >= 0 Then Planif.ShowParamsWindows()
        Console.WriteLine(Planif.ToString & " : exécutable = " & Planif.IsExecutable & ", dernière exécution " & Planif.GetLastExecDate)

        ' Outils de grille
        Dim Grille As New DataGridView With {.Name = "Clients"}
        Grille.Columns.Add("Code", "Code")
        Grille.Columns.Add("Ville", "Ville")
        Grille.Rows.Add("C001", "Lyon")
        Grille.Rows.Add("C002", "Paris")
        Grille.Rows.Add("", "")
        DataGridViewTools.SearchAndReplace(Grille, DataGridViewTools.enSelectionLignes.Toutes, "Ville", "Lyon", "Villeurbanne")
        Dim Table As DataTable = DataGridViewTools.DGVToDataTable(Grille)
        For Each Ligne As DataRow In Table.Rows
            Console.WriteLine(Ligne("Code").ToString & " " & Ligne("Ville").ToString & If(DataGridViewTools.RowTools.IsEmpty(Grille.Rows(Table.Rows.IndexOf(Ligne))), " (ligne vide)", ""))
        Next

        ' Géocodage (passe par le proxy HTTP du système, par exemple http_proxy)
        Dim Adresse As String = If(args.Length > 0 AndAlso args(0) <> "/fenetre", args(0), "Place de la Concorde, 75008 Paris")
        Try
            Dim Reponse As Xml.XmlDocument = GoogleMap.GetGeoCodeXML(Adresse)
            Console.WriteLine(Adresse & " : " & GoogleMap.XMLGetStatus(Reponse).ToString & " " & GoogleMap.XMLGetLatitude(Reponse) & ", " & GoogleMap.XMLGetLongitude(Reponse))
        Catch ex As Exception
            Console.WriteLine("Géocodage impossible : " & ex.Message)
        End Try

        Chrono.Stop()
        Console.WriteLine("Durée : " & Chrono.ToString)
    End Sub
End Module
