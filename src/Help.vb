''' <summary>
''' Attaches hover help texts, written in Czech, to the controls reachable through Hlavni so that a
''' user can see what each import setting means. The constructor does nothing, and all the work
''' happens in NastavTooltipy. That method builds one ToolTip component and registers a text for
''' each control in turn. The texts cover these groups: choosing and reading the source file, the
''' document type, which rows to read, the column mapping for items and prices, VAT identification,
''' template management and the document header fields. The order of the calls matters only where
''' the same control is registered more than once, because the later text replaces the earlier one.
''' </summary>
Public Class Help
    ''' <summary>
    ''' Parameterless and empty, so creating a Help object has no side effects. Tooltips appear only
    ''' once NastavTooltipy is called.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Must run after the controls on Hlavni exist, because every call below reads a control from
    ''' it. Each call creates a new ToolTip rather than reusing one, so calling the method again
    ''' registers the texts on a second component instead of updating the first.
    ''' </summary>
    Public Sub NastavTooltipy()
        ' One shared ToolTip serves every control. SetToolTip keys the text by control, so each
        ' later call for the same control on r overwrites that control's text.
        Dim r As New ToolTip
        ' The With block lets each dotted name resolve to a member of Hlavni. Renaming or removing
        ' a control there means changing the matching line here.
        With Hlavni
            r.SetToolTip(.BNastav, "Umožní základní nastavení programu.")
            r.SetToolTip(.GBImpSou, "Zde zadejte soubor a nastavení pro import.")
            r.SetToolTip(.TBVybSou, "Vybraný soubor pro import včetně cesty.")
            r.SetToolTip(.BVybSou, "Umožní vybrat soubor pro import.")
            ' This string literal spans two source lines, so the line break is part of the text
            ' and the tooltip shows as two lines. Every other multi-line literal in this method
            ' works the same way.
            r.SetToolTip(.RBXls, "Tato volba načítá soubor pomocí knihovny MS Office (MS Office musí být nainstalován).
Musí být zadán název Listu v importovaném souboru.")
            r.SetToolTip(.RBXlsAlter, "Tato volba načítá soubor pomocí alternativní knihovny (MS Office nemusí být nainstalován).")
            r.SetToolTip(.RBCsv, "Tato volba načítá .csv nebo .txt (typu csv) soubor,
 musí být zadán oddělovač a kódování.")
            r.SetToolTip(.RBXml, "Tato volba načítá .xml soubor.")
            r.SetToolTip(.TBList, "Musí být zadán název Listu. (Pouze pro první volbu importu).")
            r.SetToolTip(.TBOddel, "Zadejte jaký oddělovač je použit v importovaném souboru.")
            r.SetToolTip(.CBKodovani, "Zvolte kódování pro *.csv soubor. Změňte pokud se texty nenačítají správně česky.")
            r.SetToolTip(.BLoadFile, "Načte soubor dle nastavení pro import.")
            ' The RB radio buttons from here down pick the kind of document to import. Each one
            ' gets the same pattern of text, naming only the document type.
            r.SetToolTip(.RBVydej, "Vybere import dokladu - skladová výdejka.")
            r.SetToolTip(.RBPrijem, "Vybere import dokladu - skladová příjemka.")
            r.SetToolTip(.RBObjVyd, "Vybere import dokladu - objednávka vydaná.")
            r.SetToolTip(.RBObjPri, "Vybere import dokladu - objednávka přijatá.")
            r.SetToolTip(.RBInventura, "Vybere import dokladu - inventární seznam.")
            r.SetToolTip(.RBProdejka, "Vybere import dokladu - prodejka.")
            ' CBSablona is described as both an entry field for a new template name and a list of
            ' saved templates.
            r.SetToolTip(.CBSablona, "Zda zadáte název nové šablony nebo můžete vybrat z uložených šablon.")

            ' NUDOdRow's text tells the user that the start row counts the header row too. For XML
            ' it must be the exact row where the repeating element begins.
            r.SetToolTip(.NUDOdRow, "Od kterého řádku v souboru započne import (včetně hlavičky).
Pro XML je třeba zadat přesně řádek se začínajícím se opakováním elementu.
Lze ověřit tak, že se načet první doklad.")
            r.SetToolTip(.NUDCutRow, "Zadejte počet řádků na konci načtených dat, které se mají ignorovat (např. řádky celkem a pod.).")
            ' The text set here for CBZpusZaokr is replaced later in this method, because the same
            ' control is registered again on r. Only the rounding text from that later call
            ' reaches the user.
            r.SetToolTip(.CBZpusZaokr, "Úroveň importu identifikuje typ souboru xml.
2 úroveň umí rozlišit např. hlavičku a položeky(2 úroveň).")

            r.SetToolTip(.NUDXmlCisDokl, "Číslo sloupce obsahujícího číslo dokladu .
Použije se pouze pro import 2 úrovně - pomůže rozlišit hlavičku a položky.")

            ' TBDokl and NUDDokl are described as a pair: a column number and the value to match
            ' in it. The text says that an empty value lets every document through.
            r.SetToolTip(.TBDokl, "Pokud soubor obsahuje více typů dokladů, zde zadejte identifikaci dokladu.
Pokud není vyplněna, načtou se všechny doklady.")
            r.SetToolTip(.NUDDokl, "Zadejte sloupce s dentifikaci dokladu (pokud není vyplněna, načtou se všechny doklady).")

            r.SetToolTip(.TBIntPoznamka, "Interní poznámka se doplní k vytvořenému dokladu.
Poznámka se neukládá k šabloně, po ukončení programu se smaže.")

            ' The doubled quotes inside the literal produce a literal quote character, so the user
            ' sees "0" in quotes. The text states that column number 0 means the column is
            ' ignored, which applies to all the NUD column selectors below.
            r.SetToolTip(.GBSablona, "Zde zadejte nastavení použité pro import.
Pokud číslo sloupce nastavíte na ""0"" tak bude při importu ignorován.")

            r.SetToolTip(.ChBZalozKarty, "Založí karty pro nenalezené kódy nebo EAN.
Pro zakládání karet je třeba mít zadanou cenovou skupinu a sklad.")

            r.SetToolTip(.TBCenSkp, "Zadejte cenovou skupinu.
POZOR cenová skupina musí v daném zákazníkovi existovat.")

            ' NUDKodZas and NUDEan both tell the user that at least one of the two must be chosen.
            r.SetToolTip(.NUDKodZas, "Zadejte číslo sloupce, který obsahuje kód zásoby. (Musí být zvolen minimálně kód nebo čárový kód.)")
            r.SetToolTip(.NUDEan, "Zadejte číslo sloupce, který obsahuje čárový kód zásoby. (Musí být zvolen minimálně kód nebo čárový kód.)")
            r.SetToolTip(.NUDNazZas, "Zadejte číslo sloupce, který obsahuje název zásoby.")
            ' The text promises a quantity of 1 on every item when no quantity column is set. This
            ' is the default the user is told to expect.
            r.SetToolTip(.NUDMnozs, "Zadejte číslo sloupce, který obsahuje množství.
Pokud není definován, doplní se ke každé položce množstí ""1"".")
            r.SetToolTip(.NUDMj, "Zadejte číslo sloupce, který obsahuje měrnou jednotku.")
            r.SetToolTip(.NUDSkladCleneni, "Zadejte číslo sloupce, který obsahuje sklad nebo členění.
Pokud sloupec obsahuje členění použije se jen první členění (sklad) před ""/"".")
            ' The five purchase price texts share one warning. When several price columns are set,
            ' the first one in the order per unit, 0%, first reduced, second reduced, full VAT is
            ' used, and a price of 0 counts as empty. For example, with both the per unit and the
            ' full VAT columns set and the per unit value at 0, the text tells the user the full
            ' VAT total applies.
            r.SetToolTip(.NUDCenaZaMj, "Zadejte číslo sloupce, který obsahuje nákupní cenu za jednotku.
DPH se určí dle nastavení v SW Pohoda.
Při zakládání karty se pokud není určen sloupec s identifikací DPH, doplní plné DPH.
POZOR - pokud je zadáno více sloupců s cenou vybere se vždy první cena v pořadí za Mj/0/1 sníž/2 sníž/plné.
Cena = 0 je považována za prázdnou, jako by nebyla vyplněna. Nové karty bez ceny mají plné DPH.")
            r.SetToolTip(.NUDCelkem0DPH, "Zadejte číslo sloupce, který obsahuje nákupní částku celkem za uvedené množství s 0 DPH.
DPH se doplní 0%
POZOR - pokud je zadáno více sloupců s cenou vybere se vždy první cena v pořadí za Mj/0/1 sníž/2 sníž/plné.
Cena = 0 je považována za prázdnou, jako by nebyla vyplněna. Nové karty bez ceny mají plné DPH.")
            r.SetToolTip(.NUDCelkem1Sniz, "Zadejte číslo sloupce, který obsahuje nákupní částku základu celkem za uvedené množství bez snížené první sazby DPH.
DPH se dopočítá a doplní dle první snížené sazby DPH v SW Pohoda.
POZOR - pokud je zadáno více sloupců s cenou vybere se vždy první cena v pořadí za Mj/0/1 sníž/2 sníž/plné.
Cena = 0 je považována za prázdnou, jako by nebyla vyplněna. Nové karty bez ceny mají plné DPH.")
            r.SetToolTip(.NUDCelkem2Sniz, "Zadejte číslo sloupce, který obsahuje nákupní částku základu celkem za uvedené množství bez snížené druhé sazby DPH.
DPH se doplní dle druhé snížené sazby DPH v SW Pohoda.
POZOR - pokud je zadáno více sloupců s cenou vybere se vždy první cena v pořadí za Mj/0/1 sníž/2 sníž/plné.
Cena = 0 je považována za prázdnou, jako by nebyla vyplněna. Nové karty bez ceny mají plné DPH.")
            r.SetToolTip(.NUDCelkemPlneDPH, "Zadejte číslo sloupce, který obsahuje nákupní částku základu celkem za uvedené množství bez plné sazby DPH.
DPH se doplní dle plné sazby DPH v SW Pohoda.
POZOR - pokud je zadáno více sloupců s cenou vybere se vždy první cena v pořadí za Mj/0/1 sníž/2 sníž/plné.
Cena = 0 je považována za prázdnou, jako by nebyla vyplněna. Nové karty bez ceny mají plné DPH.")
            ' The selling price selectors are described as applying only when new stock cards are
            ' created, and only one of them may be set. Unlike the purchase side, the reduced and
            ' full VAT variants tell the user that the VAT column is ignored.
            r.SetToolTip(.NUDCenaZaMjProdej, "POZOR - Pouze pro zakládání karet !!!
Zadejte číslo sloupce, který obsahuje prodejní cenu za jednotku.
Při zakládání karty se pokud není určen sloupec s identifikací DPH, doplní plné DPH.
POZOR - sloupec s cenou může být zvolen jen jeden!!!")
            r.SetToolTip(.NUDCelkem0DPHProdej, "POZOR - Pouze pro zakládání karet !!!
Zadejte číslo sloupce, který obsahuje prodejní částku celkem za uvedené množství s 0 DPH.
DPH se doplní 0% - bez ohledu na zadaný sloupec DPH
POZOR - sloupec s cenou může být zvolen jen jeden!!!")
            r.SetToolTip(.NUDCelkem1SnizProdej, "POZOR - Pouze pro zakládání karet !!!
Zadejte číslo sloupce, který obsahuje prodejní částku základu celkem za uvedené množství bez snížené první sazby DPH.
DPH se dopočítá a doplní dle první snížené sazby DPH v SW Pohoda. Zadaný sloupec DPH ignoruje.
POZOR - sloupec s cenou může být zvolen jen jeden!!!")
            r.SetToolTip(.NUDCelkem2SnizProdej, "POZOR - Pouze pro zakládání karet !!!
Zadejte číslo sloupce, který obsahuje prodejní částku základu celkem za uvedené množství bez snížené druhé sazby DPH.
DPH se doplní dle druhé snížené sazby DPH v SW Pohoda. Zadaný sloupec DPH ignoruje.
POZOR - sloupec s cenou může být zvolen jen jeden!!!")
            r.SetToolTip(.NUDCelkemPlneDPHProdej, "POZOR - Pouze pro zakládání karet !!!
Zadejte číslo sloupce, který obsahuje prodejní částku základu celkem za uvedené množství bez plné sazby DPH.
DPH se doplní dle plné sazby DPH v SW Pohoda. Zadaný sloupec DPH ignoruje.
POZOR - sloupec s cenou může být zvolen jen jeden!!!")
            ' NUDDph names the column holding the VAT marker. TBDph0 to TBDphHigh further down
            ' hold the text that marks each rate within that column.
            r.SetToolTip(.NUDDph, "Zadejte číslo sloupce, který obsahuje identifikaci DPH.
Identifikaci pro jednotlivé DPH je třeba upřesnit níže.")
            ' The text says this skipping applies only when a quantity column is chosen, and that
            ' it treats a missing quantity and a quantity of 0 alike.
            r.SetToolTip(.ChBVynechRowBezMn, "Při odesílání dat vynechá řádky kde není vyplněno množtví nebo je množství = 0.
Jen pokud je zvolen sloupec s množstvím.")
            r.SetToolTip(.ChBVynechRowBezKodu, "Při odesílání dat vynechá řádky kde není vyplněn kód zásoby.")
            r.SetToolTip(.TBDph0, "Zadejte text jímž je identifikováno 0 DPH ve sloupci uvedeném výše.")
            r.SetToolTip(.TBDph1, "Zadejte text jímž je identifikováno DPH první snížené sazby ve sloupci uvedeném výše.")
            r.SetToolTip(.TBDph2, "Zadejte text jímž je identifikováno DPH druhé snížené sazby ve sloupci uvedeném výše.")
            r.SetToolTip(.TBDphHigh, "Zadejte text jímž je identifikováno plné DPH ve sloupci uvedeném výše.")

            ' TBIntPoznamka was already registered above. This call replaces that text, so this
            ' wording is the one displayed.
            r.SetToolTip(.TBIntPoznamka, "Interní poznámka se doplní k zadanému dokladu.
Poznámka se neukládá do šablony, po ukončení programu se smaže.")

            r.SetToolTip(.BKopieSabl, "Umožní vytvořit kopii vybrané šablony.")
            r.SetToolTip(.BDelSabl, "Umožní smazat vybranou šablonu.")
            r.SetToolTip(.BRenameSabl, "Umožní přejmenovat vybranou šablonu.")
            r.SetToolTip(.BSaveSabl, "Umožní uložit vyplněnou šablonu.")

            ' The buttons and combo boxes from here on cover the warehouse, address, cost centre
            ' and contract lists, the company choice, the data grid and the final send to Pohoda.
            r.SetToolTip(.BAktAdrSkl, "Provede aktualizaci skladů, adres, středisek a zakázek.")

            r.SetToolTip(.CBSklad, "Sklad.")
            r.SetToolTip(.CBAdr, "Adresa.")
            r.SetToolTip(.CBStred, "Středisko.")
            r.SetToolTip(.CBZak, "Zakázka.")
            r.SetToolTip(.CBFirma, "Vyberte firmu pro kterou je tato šasblona určena.
Pokud firma nebude vybrána, použijí se údaje z hlavního nastavení.")
            r.SetToolTip(.GVData, "Zde se zobrazí načtená data (u názvů sloupců je přidáno číslo sloupce).")
            r.SetToolTip(.BSaveDokl, "Odešle zobrazené doklady dle nastavení do SW Pohoda.")
            r.SetToolTip(.BClose, "Ukončí program.")

            ' These invoice and receivable document types are registered after the warehouse types
            ' above. The order has no effect, since each control gets its own text.
            r.SetToolTip(.RBFakV, "Vybere import dokladu - vydaná faktura.")
            r.SetToolTip(.RBFakP, "Vybere import dokladu - přijatá faktura.")
            r.SetToolTip(.RBZalFP, "Vybere import dokladu - přijatá zálohová faktura.")
            r.SetToolTip(.RBZalFV, "Vybere import dokladu - vydaná zálohová faktura.")
            r.SetToolTip(.RBOstPohlV, "Vybere import dokladu - ostatní pohledávky vydané.")
            r.SetToolTip(.RBZavazekP, "Vybere import dokladu - závazky přijaté.")
            r.SetToolTip(.RBProformaFP, "Vybere import dokladu - přijatá proforma faktura.")
            r.SetToolTip(.RBProformaFV, "Vybere import dokladu - vydaná proforma faktura.")
            r.SetToolTip(.RBOprDoklP, "Vybere import dokladu - opravný doklad přijatý.")
            r.SetToolTip(.RBOprDoklV, "Vybere import dokladu - opravný doklad vydaný.")
            r.SetToolTip(.RBVruboV, "Vybere import dokladu - vrubopis vydaný.")
            r.SetToolTip(.RBVruboP, "Vybere import dokladu - vrubopis přijatý.")
            r.SetToolTip(.RBPenaleV, "Vybere import dokladu - penale vydané.")

            ' The header field selectors from here on use the same column number convention, where
            ' 0 means the column is ignored.
            r.SetToolTip(.NUDCisFak, "Zadejte číslo sloupce, který obsahuje číslo dokladu.")
            r.SetToolTip(.ChBCisDoklNeimport, "Číslo dokladu nebude do software Pohoda imprortováno.")

            r.SetToolTip(.NUDDatVys, "Zadejte číslo sloupce, který obsahuje datum vystavení/přijetí.")
            r.SetToolTip(.NUDDatSplat, "Zadejte číslo sloupce, který obsahuje požadované datum.")
            r.SetToolTip(.NUDDatDuzp, "Zadejte číslo sloupce, který obsahuje požadované datum.")
            r.SetToolTip(.NUDText, "Zadejte číslo sloupce, který obsahuje textový popis dokladu.")
            r.SetToolTip(.NUDVarSym, "Zadejte číslo sloupce, který obsahuje požadovaný údaj.")
            r.SetToolTip(.NUDZpuUhr, "Zadejte číslo sloupce, který obsahuje způsob úhrady - musí se shodovat se software Pohoda.")
            r.SetToolTip(.NUDZak, "Zadejte číslo sloupce, který obsahuje číslo zakázky.")
            r.SetToolTip(.NUDStr, "Zadejte číslo sloupce, který obsahuje označení střediska.")

            ' NUDHeadRow's text limits a fixed header row to CSV files holding a single document
            ' with a single header.
            r.SetToolTip(.NUDHeadRow, "Zadejte číslo řádku, na kterém je v souboru typu CSV umístěna hlavička.
Lze použít jen pro soubory s jedním dokladem = jednou hlavičkou!")
            r.SetToolTip(.ChBAtributy, "V xml souboru jsou požadované hodnoty umístěny v atributech u elementu.")
            r.SetToolTip(.TBItemElement, "Zadejte první element, který definuje položky (např. item) - element zadávejte bez závorek (<>) ")
            r.SetToolTip(.ChBHead, "Importovaný soubor obsahuje hlavičku nebo hlavičky, které chcete zahrnout do importu.
Některé doklady typu faktura hlavičku požadují.")
            ' The format text tells the user that every separator character must be included,
            ' using R, M and D as placeholders for year, month and day.
            r.SetToolTip(.TBDatum, "Zadejte formát datumu např. RRRR-MM-DD kde R-rok, M-měsíc a D-den.
Včetně všech znaků v datumu!")

            ' This is the second registration for CBZpusZaokr. It overwrites the earlier text on r
            ' and is what the user sees. Moving it above the first call would reverse which text
            ' is shown.
            r.SetToolTip(.CBZpusZaokr, "Zde je možné přednasdtavut zaokrouhlení pro daný doklad.
Má přednost před nastavením v software Pohoda!")

        End With

    End Sub

End Class
