''' <summary>
''' Keeps the program's fixed user-facing text as two tables of strings in several languages, plus
''' two table variables with the same two-dimensional String type. In both built-in tables each row
''' is one message, and column 0 holds that row's own index as text. Columns 1, 2 and 3 hold
''' English, French and Hungarian wording; the rows naming the languages show this, because each
''' language name appears in its own tongue. Column 4 repeats the English text in nearly every row.
''' Module members need no qualifier, and the array initializers run once, before any member of the
''' module is first used.
''' </summary>
Module modStr
    ''' <summary>
    ''' Working interface-text table, declared without bounds, so it is Nothing until something
    ''' assigns an array to it; reading an element before that throws NullReferenceException. Its
    ''' String(,) type matches DefLanguageString, so that table can be assigned to it directly. That
    ''' assignment shares the same array object rather than copying it. A later element write
    ''' through either name would then show through both, and the built-in defaults would be lost.
    ''' Use Clone, or copy element by element, when the defaults must stay intact.
    ''' </summary>
    Public LanguageString(,) As String
    ''' <summary>
    ''' Working event-text table, shaped like DefLogString and subject to the same rules as
    ''' LanguageString. It is Nothing until assigned, and indexing it earlier throws. Assigning
    ''' DefLogString to it makes both names point at one array, so an edit made through one also
    ''' changes what the other returns. Keep its row order the same as the default event table. Any
    ''' code that reads a row by number expects row N to describe the same event N that column 0 of
    ''' the default table names.
    ''' </summary>
    Public LogString(,) As String

    ''' <summary>
    ''' Built-in interface texts: 105 rows indexed 0 to 104 (GetUpperBound(0) = 104) by 5 columns
    ''' (GetUpperBound(1) = 4). Example: DefLanguageString(9, 2) is "CommPort dépassement de temps",
    ''' the French for row 9, and DefLanguageString(9, 0) is "9". Rows 62, 63 and 64 are sentence
    ''' fragments that read as one message only when joined in order, so a translator must keep each
    ''' fragment matching its place in the sentence. The leading spaces in rows 84 to 86 are part of
    ''' the text. Adding or removing a row shifts the index of every later row.
    ''' </summary>
    Public DefLanguageString(,) As String = { _
{"0", "English", "Anglais", "Angol", "English"}, _
{"1", "French", "Français", "Francia", "French"}, _
{"2", "Hungarian", "Hongrois", "Magyar", "Hungarian"}, _
{"3", "Serbian", "Serbe", "Szerb", "Serbian"}, _
{"4", "No Answer!", "Pas de réponse!", "Nincs válasz!", "No Answer!"}, _
{"5", "Operation success", "Opération réussie", "Sikeres művelet", "Operation success"}, _
{"6", "Operation fail", "Opération ratée", "Sikertelen művelet", "Operation fail"}, _
{"7", "Str table equal", "Str tableau équivalent", "Str tábla egyezik", "Str table equal"}, _
{"8", "Str table not equal", "Str tableau non équivalent", "Str tábla nem egyezik", "Str table not equal"}, _
{"9", "CommPort Timeout", "CommPort dépassement de temps", "CommPort idő túllépés", "CommPort Timeout"}, _
{"10", "FirmWare equal", "FirmWare équivalent", "FirmWare egyezik", "FirmWare equal"}, _
{"11", "FirmWare not equal", "FirmWare non équivalent", "FirmWare nem egyezik", "FirmWare not equal"}, _
{"12", "Opens", "Ouvertures", "Nyitások", "Opens"}, _
{"13", "Safe", "Tiroir", "Fiók", "Safe"}, _
{"14", "Daily", "Quotidien", "Napi", "Daily"}, _
{"15", "Total", "Total", "Összes", "Total"}, _
{"16", "User", "Utilisateur", "Felhasználó", "User"}, _
{"17", "Date Time:", "Date Heure:", "Dátum Idő:", "Date Time:"}, _
{"18", "Event:", "Evénement:", "Esemény:", "Event:"}, _
{"19", "Note:", "Remarque:", "Megjegyzés:", "Note:"}, _
{"20", "Safe Event Log", "Journal de événements du coffre", "Széf eseménynapló", "Safe Event Log"}, _
{"21", "Event Log", "Journal des événements", "Eseménynapló", "Event Log"}, _
{"22", "Reading", "Lecture", "Olvasás", "Reading"}, _
{"23", "Save as ...", "Sauver sous ...", "Mentés ...", "Save as ..."}, _
{"24", "Reading Safe Log ....", "Lecture du journal du coffre ....", "Széf eseménynapló olvasása ...", "Reading Safe Log ...."}, _
{"25", "Language set", "Choix de langues", "Nyelvkészlet", "Language set"}, _
{"26", "Display strings", "Textes écran", "Kijelző szövegek", "Display strings"}, _
{"27", "Writing Str Table ....", "Ecriture des textes écran ....", "Kijelző szövegek irása ...", "Writing Str Table ...."}, _
{"28", "Reading Str Table ....", "Lecture des textes écran ....", "Kijelző szövegek olvasása ...", "Reading Str Table ...."}, _
{"29", "Verify Str Table ....", "Vérification des textes écran....", "Kijelző szövegek ellenőrzése ...", "Verify Str Table ...."}, _
{"30", "Writing", "Ecrire", "Irás", "Writing"}, _
{"31", "Restore", "Rétablir", "Eredeti", "Restore"}, _
{"32", "Load", "Chargement", "Betöltés", "Load"}, _
{"33", "Reading Safe Status ....", "Lecture du statut du coffre ....", "Széf státusz olvasása ...", "Reading Safe Status ...."}, _
{"34", "Safe request", "Interrogation du coffre", "Széf lekérdezés", "Safe request"}, _
{"35", "Program Language", "Langue du programme", "Program nyelve", "Program Language"}, _
{"36", "CommPort Select", "Sélection du CommPort", "CommPort választás", "CommPort Select"}, _
{"37", "Program settings", "Parametres du programme", "Program beállítások", "Program settings"}, _
{"38", "Total events", "T. des événements", "Összes esemény", "Total events"}, _
{"39", "Logged Events", "Evénements répert.", "Naplózott események", "Logged Events"}, _
{"40", "Settings", "Parametres", "Beállítások", "Settings"}, _
{"41", "Safe Settings", "Parametres du coffre", "Széf beállítások", "Safe Settings"}, _
{"42", "Open", "Ouvert", "Nyitási", "Open"}, _
{"43", "Close", "Fermé", "Zárási", "Close"}, _
{"44", "Promt", "Immédiat", "Azonnali", "Promt"}, _
{"45", "Lock", "Verrouillé", "Zárolási", "Lock"}, _
{"46", "Safe dlys [sec]", "Dél.tiroir [sec]", "Fiók idők [sec]", "Safe dlys [sec]"}, _
{"47", "Special settings", "Parametres spéciaux", "Spceciális beállítáok", "Special settings"}, _
{"48", "Safe count", "Nomb. de tiroirs", "Fiókok száma", "Safe count"}, _
{"49", "Min. Code Lng", "Lng. min. d'code", "Min. kódhossz", "Min. Code Lenght"}, _
{"50", "Alarm Code", "Alarme Code", "Riasztási kód", "Alarm Code"}, _
{"51", "Alarm time [s]", "Alarme temps [s]", "Riasztási idő [s]", "Alarm time [s]"}, _
{"52", "Output time [ms]", "Sortie temps [ms]", "Kimeneti idő [ms]", "Output time [ms]"}, _
{"53", "Ext. Alarm enable", "Alarme ext. activée", "Külső riasztás eng.", "Ext. Alarm enable"}, _
{"54", "Status sign. enable", "Sign. d'stat. activé", "Állapotjel eng.", "Status sign. enable"}, _
{"55", "Display lng. set", "E. de choix de lng", "Kijelző nyelvklt.", "Display lng. set"}, _
{"56", "Silent alarm enable", "Alarme silen. act.", "Csendes riasztás", "Silent alarm enable"}, _
{"57", "Code repeat enable", "Rép. du code act.", "Kód ismétlés eng.", "Code repeat enable"}, _
{"58", "Open sound signal", "Sig. sonore d'ouvert.", "Nyitási hangjelzés", "Open sound signal"}, _
{"59", "Close sound signal", "Sig. sonore d'fermet.", "Zárási hangjelzés", "Close sound signal"}, _
{"60", "Keyboard sound", "Clavier son", "Billentyűzet hang", "Keyboard sound"}, _
{"61", "General settings", "Parametres généraux", "Általános beállítások", "General settings"}, _
{"62", "The value may", "La valeur peut etre", "Ez az érték", "The value may"}, _
{"63", "and", "et", "és", "and"}, _
{"64", "between!", "entre!", "között lehet!", "between!"}, _
{"65", "Validation", "Validation", "Érvényesítés", "Validation"}, _
{"66", "Writing settings ...", "Ecriture des parametres ...", "Beállítások irása ...", "Writing settings ..."}, _
{"67", "Restore factory settings ...", "Rétablir les parametres d'usine...", "Gyári beállítások visszaállítása...", "Restore factory settings ..."}, _
{"68", "Factory settings restore", "Parametres d'usine rétablis", "Gyári beállítások visszaállítása", "Factory settings restore"}, _
{"69", "This is not valid FirmWare file!", "Ce n'est pas le fichier FirmWare valide!", "Érvénytelen FirmWare fájl!", "This is not valid FirmWare file!"}, _
{"70", "Download FirmWare ...", "Téléchargement du FirmWare ...", "FirmWare letöltés ...", "Download FirmWare ..."}, _
{"71", "Verify FirmWare ...", "Vérification du FirmWare ...", "FirmWare ellenörzés ...", "Verify FirmWare ..."}, _
{"72", "FirmWare download", " FirmWare téléchargé", "FirmWare letöltés", "FirmWare download"}, _
{"73", "Are you sure?", "Etes-vous sur?", "Biztos benne?", "Are you sure?"}, _
{"74", "Safe operations", "Opérations tiroir", "Fiók műveletek", "Safe operations"}, _
{"75", "Enter password ...", "Entrer le mot de passe ...", "Kérem a jelszót ...", "Enter password ..."}, _
{"76", "Valid user and rights ...", "Utilisateur valide et droits ...", "Érvényes felhasználó és jogai ...", "Valid user and rights ..."}, _
{"77", "safe", "tiroir", "fiók", "safe"}, _
{"78", "All safe", "Tous les tiroirs", "Összes fiók", "All safe"}, _
{"79", "Delayed open", "Ouverture différée", "Időzített nyitás", "Delayed open"}, _
{"80", "Promt open", "Ouverture immédiate", "Azonnali nyitás", "Promt open"}, _
{"81", "Alarm", "Alarme", "Riasztás", "Alarm"}, _
{"82", "Cancel", "Annuler", "Törlés", "Cancel"}, _
{"83", "The safe must close!", "Le tiroir doit etre fermé!", "A fiókot be kell csukni!", "The safe must close!"}, _
{"84", " sec > Safe open", " sec > Ouverture tiroir", " sec > Fióknyitás", " sec > Safe open"}, _
{"85", " sec < Safe is opened", " sec < Tiroir est ouvert", " sec < Fiók nyitva nan", " sec < Safe is opened"}, _
{"86", " sec < Safe is locked", " sec < Tiroir est verrouillé", " sec < Fiók zárolva van", " sec < Safe is locked"}, _
{"87", "Invalid code!", "Code incorrect!", "Érvénytelen kód!", "Invalid code!"}, _
{"88", "Code exist!", "Code existe déja!", "Kód már létezik!", "Code exist!"}, _
{"89", "Codes not equal!", "Codes ne correspondent pas!", "A kódok nem egyeznek!", "Codes not equal!"}, _
{"90", "No exist right settings for user!", "Pas de droits indiqués pour l'utilisateur!", "Nincs jogosultság beállítva a felhasználónak!", "No exist right settings for user!"}, _
{"91", "user will erased!", "L'utilisateur va etre effacé!", "felhasználó törlve lesz!", "user will erased!"}, _
{"92", "Return to general settings", "Retour aux parametres généraux", "Vissza az általános beállításokhoz", "Return to general settings"}, _
{"93", "User rights validation", "Validation des droits d'utilisateur", "Felhasználói jogok érvényesítése", "User rights validation"}, _
{"94", "Program continue?", "Continuer le programme?", "Program folytatása?", "Program continue?"}, _
{"95", "User & Rights ...", "Utilisateurs et leurs droits ...", "Felhasználók és jogaik ...", "User & Rights ..."}, _
{"96", "Rights ...", "Droits ...", "Jogok ...", "Rights ..."}, _
{"97", "Password modify", "Mod. de mot de passe", "Jelszó módosítás", "Password modify"}, _
{"98", "Active user", "Utilisateur actif", "Aktiv felhasználó", "Active user"}, _
{"99", "Erased user", "Utilisateur effacé", "Törölt felhasználó", "Erased user"}, _
{"100", "Change user ...", "Changement d'utilisateur ...", "Felhasználó váltás ...", "Change user ..."}, _
{"101", "System Log", "Journal du systeme", "Rendszernapló", "System Log"}, _
{"102", "Illegal safe open !", "Ouverture illégale du tiroir! ", "Illegális fiók nyitás !", "Illegal safe"}, _
{"103", "Date/time setting", "Parametre Date/Heure", "Dátum/Idő állítás", "Date/Time setting"}, _
{"104", "Inactive time [min]", "Inactive time [min]", "Inaktiv idő [perc]", "Inactive time [min]"} _
}

    ''' <summary>
    ''' Built-in event-log texts: 48 rows indexed 0 to 47 by the same 5 columns, with column 0 again
    ''' equal to the row index. Example: DefLogString(16, 3) is "Riasztás", the Hungarian for row
    ''' 16, "Alarm". Because row position and column 0 must agree, add a new event only at the end,
    ''' with the next index as its column 0 text; here that is "48". Inserting a row in the middle
    ''' would shift every following event to a new number. The array is Public and writable, so
    ''' assigning an element changes that text for every later reader in the program.
    ''' </summary>
    Public DefLogString(,) As String = { _
{"0", "No Operation", "Pas d'Opération", "Nincs művelet", "No Operation"}, _
{"1", "Safe Power Up", "Allumage du coffre", "Széf bekapcsolás", "Safe Power Up"}, _
{"2", "Keys Start", "Allumage avec clef", "Indítás kulccsal", "Key Start"}, _
{"3", "Code Enter", "Entrer avec Code", "Belépés kóddal", "Code Enter"}, _
{"4", "Code no init", "Code non initialisé", "Nem indító kód", "Code no init"}, _
{"5", "Code invalid", "Code incorrect", "Kód érvénytelen", "Code invalid"}, _
{"6", "Change user", "Changement d'utilisateur", "Felhasználó váltás", "Change user"}, _
{"7", "Keys Stop", "Arrét avec clef", "Kilépés kulccsal", "Keys Stop"}, _
{"8", "Safe open with fast code", "Ouverture du tiroir avec code rapide", "Fiók nyitás gyorskóddal", "Safe open with fast code"}, _
{"9", "Safe open attemp with fast code", "Tentative d'ouverture du tiroir avec code rapide", "Fiók nyitás kísérlet gyorskóddal", "Safe open attemp with fast code"}, _
{"10", "Safe imdediately open", "Ouverture immédiate du tiroir", "Fiók azonnali nyitás", "Safe imdediately open"}, _
{"11", "Safe imdediately open attemp", "Tentative d'ouverture immédiate du tiroir", "Fiók azonnali nyitás kísérlet", "Safe imdediately open attemp"}, _
{"12", "Safe open from menu", "Ouverture du tiroir á partir du menu", "Fiók nyitás menüből", "Safe open from menu"}, _
{"13", "Safe open attemp from menu", "Tentative d'ouverture du tiroir á partir du menu", "Fiók nyitás kísérlet menüből", "Safe open attemp from menu"}, _
{"14", "Safe opened", "Tiroir ouvert", "Fiók kinyílt", "Safe opened"}, _
{"15", "Silent alarm", "Alarme muette", "Csendes riasztás", "Silent alarm"}, _
{"16", "Alarm", "Alarme", "Riasztás", "Alarm"}, _
{"17", "External alarm", "Alarme externe", "Külső riasztás", "External alarm"}, _
{"18", "Box open alarm", "Alarme caisson forcé", "Burkolat nyitva", "Box open alarm"}, _
{"19", "General setting", "Paramétre général", "Általános beállítás", "General setting"}, _
{"20", "Date/Time setting", "Paramétre date/heure", "Dátum/Idő állítás", "Date/Time setting"}, _
{"21", "Code setting", "Paramétre du code", "Kód állítás", "Code setting"}, _
{"22", "Safe setting", "Paramétre du tiroir", "Fiók állítás", "Safe setting"}, _
{"23", "Language set change", "Changement du choix de langue", "Nyelvkészlet módosítás", "Language set change"}, _
{"24", "Language set restore", "Choix de langue initial restauré", "Nyelvkészlet visszaállítás", "Language set restore"}, _
{"25", "Event log reset", "Journal des événements réinitialisé", "Eseménynapló törlés", "Event log reset"}, _
{"26", "Setting from PC", "Parametres a partir d'un PC", "Beállítás számítógépről", "Setting from PC"}, _
{"27", "Restore factory settings", "Remettre les paramétres d'usine", "Visszaállítás gyári értékekre", "Restore factory settings"}, _
{"28", "FirmWare changed", "FirmWare changé", "FirmWare lecserélve", "FirmWare changed"}, _
{"29", "Safe open from PC", "Ouverture du tiroir par PC", "Fiók nyitása PC-ről", "Safe open from PC"}, _
{"30", "Safe open attemp from PC", "Tentative d'ouverture de tiroir par PC", "Fiók nyitás kísérlet PC-rőll", "Safe open attemp from PC"}, _
{"31", "Safe imdediately open from PC", "Ouverture immédiate du tiroir par PC", "Fiók azonnali nyitás PC-ről", "Safe imdediately open from PC"}, _
{"32", "Safe imdediately open attemp from PC", "Tentative d'ouverture mmédiate du tiroir par PC", "Fiók azonnali nyitás kísérlet PC-ről", "Safe imdediately open attemp from PC"}, _
{"33", "Alarm from PC", "Alarme á partir d'un PC", "Riasztás PC-ről", "Alarm from PC"}, _
{"34", "Open flow cancel", "Annulation du processus d'ouverture", "Nyitási folyamat törölve", "Open flow cancel"}, _
{"35", "Invalid password", "Mot de passe incorrect", "Érvénytelen jelszó", "Invalid password"}, _
{"36", "Change user from PC", "Changement d'utilisateur par ordinateur", "Felhasználó váltás PC-ről", "Change user from PC"}, _
{"37", "Code setting from PC", "Réglage code par ordinateur", "Kód beállítás PC-ről", "Code setting from PC"}, _
{"38", "Code erase from PC", "Effacer code par ordinateur", "Kód törlése PC-ről", "Code erase from PC"}, _
{"39", "Rights setting from PC", "Réglage des droits par ordinateur", "Jogosultságok állítása PC-ről", "Rights setting from PC"}, _
{"40", "Illegal safe open", "Ouverture illégale du coffre", "Illegális fiók nyitás", "Illegal safe open"}, _
{"41", "Date/Time setting from PC", "Réglage date/heure par ordinateur", "Dátum/Idő állítás PC-ről", "Date/Time setting from PC"}, _
{"42", "No Power", "Pas de courant", "Nincs hálózati feszültség", "No Power"}, _
{"43", "Power return", "Retour du courant", "Hálózati feszültség visszatért", "Power return"}, _
{"44", "Code change", "Changement du code", "Kód csere", "Code change"}, _
{"45", "Invalid start password", "Mot de start passe incorrect", "Érvénytelen inditó jelszó", "Invalid start password"}, _
{"46", "PC Exit", "Sortie du PC", "PC kilépett", "PC Exit"}, _
{"47", "PC connect missing", "PC connect missing", "PC kapcsolat megszünt", "PC connect missing"} _
}

End Module
