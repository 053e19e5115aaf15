/*
 * Turns electronic-invoice XML into the generated FacturacionElectronica types, and generates C#
 * source text that would fill those types from an XML document. deserializeXML and
 * DeserializeXMLFileToObject pass the text to XmlSerializer, while getValue and existNode look up
 * the first element with a given tag name. JuntarTodasLasCosas walks rDE's properties by
 * reflection and keeps only names that appear in the trigger SQL text. Through addString and
 * generarCodigo it emits one line per value and wraps each nested group in opening and closing
 * lines. generarCodigo shares currentCampo between calls, so lines must be produced in the walk's
 * order.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Web.Services;
using System.Xml;

using System.IO;
using System.Xml.Serialization;
using System.Reflection;

namespace WebServices
{
    public class EnviarFactura
    {
        /// <summary>
        /// Invoice data that buildDocumento places into the request object; it is null until
        /// something assigns it.
        /// </summary>
        private WebServices.FacturacionElectronica.rDE DatosFac;
        
        /// <summary>
        /// Builds the generated service proxy and returns true in every case; the xml argument is
        /// not read.
        /// </summary>
        public bool Send(string xml)
        {
                WebServices.FacturacionElectronica.FacturacionElectronicaService docservice = new WebServices.FacturacionElectronica.FacturacionElectronicaService();
                // Makes the proxy authenticate HTTP requests with the credentials of the account
                // the process runs under.
                docservice.UseDefaultCredentials = true;
                return true;
        }

        /// <summary>
        /// Deserialize a XML string into a datatype object
        /// </summary>
        /// <param name="xml">XML string</param>
        /// <returns>Object</returns>
        public WebServices.FacturacionElectronica.rDE deserializeXML(string xml)
        {
            // This empty instance is replaced by the deserializer's result below.
            WebServices.FacturacionElectronica.rDE obj = new WebServices.FacturacionElectronica.rDE();
                XmlSerializer ser = new XmlSerializer(typeof(WebServices.FacturacionElectronica.rDE));
                // The string is encoded as UTF-8 and read back through a StreamReader, whose
                // default is also UTF-8. A null xml makes GetBytes throw, and malformed XML makes
                // Deserialize throw.
                byte[] byteArray = System.Text.Encoding.UTF8.GetBytes(xml);
                MemoryStream stream = new MemoryStream(byteArray);
                StreamReader reader = new System.IO.StreamReader(stream);
                obj = (WebServices.FacturacionElectronica.rDE)ser.Deserialize(reader);

            return obj;
        }
        
        /// <summary>
        /// Construye el documento a partir de los datos de la factura
        /// </summary>
        /// <returns>Objeto procesarDocumento</returns>
        private WebServices.FacturacionElectronica.procesarDocumento buildDocumento()
        {
            WebServices.FacturacionElectronica.procesarDocumento documentoIn = new WebServices.FacturacionElectronica.procesarDocumento();

            // Copies the reference, not the data; if DatosFac was never set, the request carries a
            // null rDE.
            documentoIn.rDE = DatosFac;

            return documentoIn;
        }

        private WebServices.FacturacionElectronica.rDE armarDocumento()
        {
            // Returns an rDE holding only what its constructor sets.
            WebServices.FacturacionElectronica.rDE rde = new WebServices.FacturacionElectronica.rDE();

            return rde;
        }

        /// <summary>
        /// Parses xml first, so malformed XML throws before any code is generated. It then emits
        /// text for each top-level property of obj whose name occurs in trigger: one line for a
        /// simple value, or an open line, the nested lines from addString and a close line for a
        /// group type.
        /// </summary>
        private string JuntarTodasLasCosas(object obj, string xml)
        {
            XmlDocument doc = new XmlDocument();
            // With no resolver, external entities and DTDs are not fetched while loading.
            doc.XmlResolver = null;
            doc.LoadXml(xml);
            List<string> lineas = new List<string>();
            PropertyInfo[] props = obj.GetType().GetProperties();

            foreach (PropertyInfo prop in props)
            {
                // Types from the System namespace are treated as leaf values. Nullable<T> also
                // qualifies, because its full name starts with System.
                if (prop.PropertyType.FullName.Contains("System"))
                {
                    // This is a plain substring test on the SQL text, so "dEst" matches the alias
                    // [gTimb/dEst]. A short name that happens to occur in any word of the query
                    // also matches.
                    if (trigger.Contains(prop.Name))
                    {
                        lineas.Add(generarCodigo(prop.Name, "obj." + prop.Name, false, 3, prop.PropertyType.Name, ""));
                    }
                }
                else
                {
                    // The nested type is found by the property's name, not by its declared type,
                    // and the lookup runs before the trigger test. If no type of that name exists,
                    // Type.GetType returns null and GetProperties throws.
                    PropertyInfo[] subProps = Type.GetType("WebServices.FacturacionElectronica." + prop.Name).GetProperties();
                    if (trigger.Contains(prop.Name))
                    {
                        // The opening line sets currentCampo to the lowered group name, which the
                        // leaf lines from addString then use. The closing line gets an empty
                        // campoAnt, so it assigns to "de".
                        lineas.Add(generarCodigo(prop.Name, "obj." + prop.Name, true, 0, "", ""));
                        lineas = addString(lineas, subProps, "obj." + prop.Name, "");
                        lineas.Add(generarCodigo(prop.Name, "obj." + prop.Name, true, 1, "", ""));
                    }
                }
            }

            string codigo = "";
            // Joins the lines with Environment.NewLine; the method itself returns an empty string.
            foreach (string linea in lineas)
            {
                codigo = codigo + linea + Environment.NewLine;
            }

            return "";
        }

        /// <summary>
        /// Emits one line of C# text. With corte true, fase 0 opens an existNode block for a group
        /// and fase 1 assigns the group to its parent and closes the block. With corte false, it
        /// emits a guarded assignment of one field through getValue, shaped by tipo.
        /// </summary>
        private string generarCodigo(string campo, string fullcampo, bool corte = false, int fase = 0, string tipo = "", string campoAnt = "")
        {
            // Drops the first six characters and prefixes "de"; the result is not used in any
            // output. A fullcampo shorter than six characters, such as "obj.x", makes Remove
            // throw.
            fullcampo = fullcampo.Remove(0, 6);
            fullcampo = "de" + fullcampo;
            string codigo;

            if (corte)
            {
                if (fase == 0)
                {
                    // For campo "gTimb" this gives an existNode test on "gTimb", followed by
                    // "gTimb gtimb = new gTimb();" on the next line.
                    codigo = "if (existNode(doc,\"" + campo + "\") == true){" + Environment.NewLine +
                        campo + " " + campo.ToLower() + " = new " + campo + "();";
                    // Leaf lines written after this call use this lowered name as their target
                    // object until the next opening call changes it.
                    currentCampo = campo.ToLower();
                }
                else
                {
                    // An empty campoAnt means the group hangs off the root variable, so "gTimb"
                    // closes as "de.gTimb = gtimb;" followed by "};".
                    if (campoAnt.Equals(""))
                    {
                        campoAnt = "de";
                    }
                    codigo = campoAnt + "." + campo + " = " + campo.ToLower() + ";" + Environment.NewLine + "};";
                }
            }
            else
            {
                if (tipo.ToLower().Equals("string"))
                {
                    codigo = "  if(getValue(doc,\"" + campo + "\")!= null){" + currentCampo + "." + campo +
                        " = getValue(doc,\"" + campo + "\");}";
                }
                else if (tipo.ToLower().Contains("array"))
                {
                    // A type name containing "array" is written as a commented-out line, because
                    // the array cannot be filled from a single getValue result.
                    codigo = " // if(getValue(doc,\"" + campo + "\")!= null){" + currentCampo + "." + campo +
                        " = getValue(doc,\"" + campo + "\");}";
                }
                else
                {
                    // Other types are parsed from the text. With tipo "Decimal" and currentCampo
                    // "gtimb", field dEst becomes "gtimb.dEst =
                    // Decimal.Parse(getValue(doc,\"dEst\"))" inside the null check.
                    codigo = "  if(getValue(doc,\"" + campo + "\")!= null){" + currentCampo + "." + campo +
                        " = " + tipo + ".Parse(getValue(doc,\"" + campo + "\"));}";
                }
            }

            return codigo;
        }

        /// <summary>
        /// Builds the same block structure as generarCodigo, but assigns every leaf to fullcampo as
        /// a string and never touches currentCampo.
        /// </summary>
        private string generarCodigoAnt(string campo, string fullcampo, bool corte = false, int fase = 0)
        {
            string codigo;

            if (corte)
            {
                if (fase == 0)
                {
                    codigo = "if (existNode(doc,\"" + campo + "\") == true){";
                }
                else
                {
                    codigo = "};";
                }
            }
            else
            {
                codigo = "  if(getValue(doc,\"" + campo + "\")!= null){" + fullcampo +
                    " = getValue(doc,\"" + campo + "\");}";
            }

            return codigo;
        }

        /// <summary>
        /// The recursive step of JuntarTodasLasCosas. It appends lines for props to list in place
        /// and also returns that list, and pre grows by one ".Name" per nesting level.
        /// </summary>
        private List<string> addString(List<string> list, PropertyInfo[] props, string pre = "", string campoAnt = "")
        {
            foreach (PropertyInfo prop in props)
            {
                if (prop.PropertyType.FullName.Contains("System"))
                {
                    if (trigger.Contains(prop.Name))
                    {
                        list.Add(generarCodigo(prop.Name, pre + "." + prop.Name, false, 3, prop.PropertyType.Name, campoAnt));
                    }
                }
                else
                {
                    PropertyInfo[] subProps = Type.GetType("WebServices.FacturacionElectronica." + prop.Name).GetProperties();
                    if (trigger.Contains(prop.Name))
                    {
                        list.Add(generarCodigo(prop.Name, pre + "." + prop.Name, true, 0, "", campoAnt));
                        // The child level receives this group's lowered name as campoAnt, so the
                        // child's closing line assigns the child group into this group's variable,
                        // for example "gdatgralope.gOpeCom = gopecom;".
                        list = addString(list, subProps, pre + "." + prop.Name, prop.Name.ToLower());
                        list.Add(generarCodigo(prop.Name, pre + "." + prop.Name, true, 1, "", campoAnt));
                    }
                }
            }

            return list;
        }

        public string getValue(XmlDocument doc, string field)
        {
            // GetElementsByTagName searches the whole tree in document order by qualified name.
            // With repeated tags, such as one dCodInt per gCamItem, only the first match is read.
            XmlNode nodo = doc.GetElementsByTagName(field).Item(0);
            if (nodo == null)
            {
                return null;
            }
            else
            {
                // The element's first child must be a text node, as in <dEst>1</dEst>. An empty
                // element or one holding child elements yields null.
                if (nodo.FirstChild == null || nodo.FirstChild.Value == null)
                {
                    return null;
                }
                return nodo.FirstChild.Value;
            }
        }

        public bool existNode(XmlDocument doc, string field)
        {
            // True if an element with this qualified name exists at any depth, even an empty one.
            XmlNode nodo = doc.GetElementsByTagName(field).Item(0);
            if (nodo != null)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Parses the XML and runs the code generation over rDE's properties, which throws on
        /// malformed input. It then writes to the console the text of each child element under the
        /// first element named after each top-level rDE property.
        /// </summary>
        public WebServices.FacturacionElectronica.rDE makeDocument(string XML)
        {
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.LoadXml(XML);
            WebServices.FacturacionElectronica.rDE rde = new WebServices.FacturacionElectronica.rDE();
            // Only the type of rde is read here, so the returned rDE holds what its constructor
            // set.
            JuntarTodasLasCosas(rde, XML);

            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.XmlResolver = null;
            xmlDoc.LoadXml(XML);
            WebServices.FacturacionElectronica.rDE plantilla = new WebServices.FacturacionElectronica.rDE();
            PropertyInfo[] props = plantilla.GetType().GetProperties();

            foreach (PropertyInfo prop in props)
            {
                // A top-level property whose tag is absent from the XML is skipped.
                XmlNode nodo = xmlDoc.GetElementsByTagName(prop.Name).Item(0);
                if (nodo != null)
                {
                    foreach (XmlNode hijo in nodo.ChildNodes)
                    {
                        if (hijo.NodeType == XmlNodeType.Element)
                        {
                            // An empty child element has no FirstChild, so this line throws; a
                            // child holding elements rather than text yields a null value.
                            string valor = hijo.FirstChild.Value;
                            Console.WriteLine("Element Value = " + valor);
                        }
                    }
                }
            }

            return rde;
        }

        /// <summary>
        /// Takes the XML text itself and returns default(T) for null or empty input.
        /// </summary>
        public static T DeserializeXMLFileToObject<T>(string xml)
        {
            T returnObject = default(T);
            if (string.IsNullOrEmpty(xml))
            {
                return default(T);
            }

            // Any failure in reading or deserializing is swallowed, so the caller cannot tell bad
            // XML apart from empty input.
            try
            {
                byte[] byteArray = System.Text.Encoding.UTF8.GetBytes(xml);
                MemoryStream stream = new MemoryStream(byteArray);
                StreamReader reader = new StreamReader(stream);
                XmlSerializer ser = new XmlSerializer(typeof(T));
                returnObject = (T)ser.Deserialize(reader);
            }
            catch (Exception)
            {
            }

            return returnObject;
        }

       string trigger = " " +
 "\tselect  1 as [gOpeDE/iTipEmi], "+
       "1  AS [gTimb/iTiDE],   "+
       "NROTIMBRADO [gTimb/dNumTim],   "+
       "cast(substring(numventa,1,3) as numeric) [gTimb/dEst],   "+
       "cast(substring(numventa,4,3) as numeric) [gTimb/dPunExp],  "+
       "cast(substring(numventa,7,7) as numeric) [gTimb/dNumDoc],  "+

       // comienza gDatGralOpe,
       "convert(varchar(10),FECHAVENTA,103) [gDatGralOpe/dFeEmiDE],   "+
       // comienza	gOpeCom,
       "1 as [gDatGralOpe/gOpeCom/iTipTra],   "+ 
       "1 as [gDatGralOpe/gOpeCom/iTImp],  "+ 
       "isnull(m.TipoFacturaElectronica,'PYG')  as [gDatGralOpe/gOpeCom/cMoneOpe], "+
       "iif(m.TipoFacturaElectronica<>'PYG',1,null)  as [gDatGralOpe/gOpeCom/dCondTiCam], "+
       "iif(m.TipoFacturaElectronica<>'PYG',ltrim(str(v.cotizacion1,20,0)),null)  as [gDatGralOpe/gOpeCom/dTiCam], "+

// comienza	gEmis, 
       "substring(em.RUCCONTRIBUYENTE,1,8) as [gDatGralOpe/gEmis/dRucEm], "+
       "substring(em.RUCCONTRIBUYENTE,10,1) as [gDatGralOpe/gEmis/dDVEmi],  "+

// comienza	gDatRec, 
       "iif(LEN(cl.RUC)>0, 1, 2) as [gDatGralOpe/gDatRec/iNatRec], "+
       "1 as [gDatGralOpe/gDatRec/iTiOpe], "+
       "iif (cl.RUC<>'',substring(cl.RUC,1,len(cl.RUC)-2),'4444440') as [gDatGralOpe/gDatRec/dRucRec], "+ 
       "iif (cl.RUC<>'',substring(cl.RUC,len(cl.RUC),1),'1') as [gDatGralOpe/gDatRec/dDVRec], "+
       "1 as [gDatGralOpe/gDatRec/iTiContRec], "+
       "RTRIM(CL.APELLIDO)+ ' ' + RTRIM(CL.NOMBRE) as [gDatGralOpe/gDatRec/dNomRec], "+
       "iif(len(RTRIM(CL.DIRECCION))>0,RTRIM(CL.DIRECCION),null) as [gDatGralOpe/gDatRec/dDirRec], "+
       "0 as [gDatGralOpe/gDatRec/dNumCasRec], "+
       "iif(len(RTRIM(CL.TELEFONO))>=6,RTRIM(CL.TELEFONO),null) as [gDatGralOpe/gDatRec/dTelRec], "+
       "'PRY' as [gDatGralOpe/gDatRec/cPaisRec], "+
       "'Paraguay' as [gDatGralOpe/gDatRec/dDesPaisRe], "+
       "iif(len(RTRIM(CL.email))>0,RTRIM(CL.email),null) as [gDatGralOpe/gDatRec/dEmailRec],  "+
       "1 as [gDtipDE/gCamFE/iIndPres],  "+
       "(select rtrim(p.codigobarra) as [dCodInt],  "+
       "substring(rtrim(p.desproducto),1,40) + ' ' + "+
       "isnull( "+

       "stuff((select  rtrim('  (' + e.NUMENVASE) + ' = ' +  LTRIM(rtrim(str(VE.CANTIDAD,20,0))) + ' x ' +  LTRIM(rtrim(str(VE.PESO,20,2)))"+  
       ", '  BR = ' + LTRIM(rtrim(str(gCamItem.CANTIDADBRUTA,20,2))), "+ 
       "'  PP = '  + LTRIM(rtrim(str(gCamItem.CANTIDADBRUTA/VE.CANTIDAD,20,2)))  + ')' "+
       "from VENTASENVASE ve inner join envase e on e.CODENVASE = ve.CODENVASE "+
       "where  ve.CODPRODUCTO = gCamItem.CODPRODUCTO and ve.LINEANUMERO = gCamItem.LINEANUMERO  and ve.codventa=v.CODVENTA FOR XML PATH('')),1,1,'') ,'')   as [dDesProSer],  "+
       "ltrim(str(iif(CANTIDADMINIMA=0, gCamItem.CANTIDADVENTA, gCamItem.CANTIDADMINIMA*gCamItem.CANTIDADENVASE),10,2)) as [dCantProSer],  "+
       "(select ltrim(str(precioventabruto,20,0)) as dPUniProSer,  "+
       "ltrim(str(precioventabruto*iif(CANTIDADMINIMA=0, gCamItem.CANTIDADVENTA, gCamItem.CANTIDADMINIMA * gCamItem.CANTIDADENVASE),20,0)) as dTotBruOpeItem,  "+
       // comienza gValorRestaItem
       "(select ltrim(str(0,6,0)) as dDescItem, "+
       "ltrim(str(precioventabruto*iif(CANTIDADMINIMA=0, gCamItem.CANTIDADVENTA, gCamItem.CANTIDADMINIMA * gCamItem.CANTIDADENVASE),20,0)) as dTotOpeItem  "+
       "from ventasdetalle gValorRestaItem where codventa=gcamitem.codventa and codproducto=gcamitem.codproducto and lineanumero=gcamitem.lineanumero FOR XML AUTO, ELEMENTS, type)   "+
       "from ventasdetalle gValorItem where codventa=gcamitem.codventa and codproducto=gcamitem.codproducto and lineanumero=gcamitem.lineanumero  ORDER BY gValorItem.LINEANUMERO FOR XML AUTO, ELEMENTS, type),  "+
       "(select  iif(iva>0,1,3) as iAfecIVA, ltrim(str(IVA,6,0)) as dTasaIVA from ventasdetalle gCamIVA where codventa=gcamitem.codventa and codproducto=gcamitem.codproducto and lineanumero=gcamitem.lineanumero FOR XML AUTO, ELEMENTS, type)   "+
       "from ventasdetalle gCamItem inner join productos p on p.codproducto = gCamItem.codproducto   "+
       "where gCamItem.codventa=v.CODVENTA   "+
       "FOR XML PATH('gCamItem'), ELEMENTS, type) as [gDtipDE],  "+
// comienza  gCamCond,
       "iif(modalidadpago=0,NULL,'2') as [gDtipDE/gCamCond/iCondOpe], "+
       "iif(modalidadpago=0,NULL,LTRIM(str(iif((select count(codventa) from FACTURACOBRAR "+ 
	   " \tWHERE CODVENTA = V.CODVENTA)=1,1,(select count(codventa) from FACTURACOBRAR "+
	   " \tWHERE CODVENTA = V.CODVENTA))))) as [gDtipDE/gCamCond/gPagCred/iCondCred] , "+

       "iif(v.MODALIDADPAGO=0,NULL,(select iif(count(codventa)<=9, '0'+ltrim(str(count(codventa))), ltrim(str(count(codventa))) ) from FACTURACOBRAR "+
	   " \tWHERE CODVENTA = V.CODVENTA)) as [gDtipDE/gCamCond/gPagCred/dPlazoCre],  " +
// comienza gPaConEIni"
       "case v.MODALIDADPAGO "+
       "when 0 then (SELECT 1 as [iCondOpe], (SELECT "+
         " rtrim(gPaConEIni.TipoFacturaElectronica) as [iTiPago], "+
  
		 "ltrim(str(cf.importe,20,0)) as [dMonTiPag], "+
		 "rtrim(M.TipoFacturaElectronica) as [cMoneTiPag],  "+
		"case gPaConEIni.TipoFacturaElectronica  "+
		"when 2 then \t(select gPagCheq.numcheque  as dNumCheq, b.desbanco  as dBcoEmi "+ 
			"\tfrom CAJACHEQUESRECIBIDOS gPagCheq   \tINNER JOIN BANCO B ON B.CODBANCO = gPagCheq.CODBANCO "+
			"\twhere gPagCheq.codingreso = cf.codingreso FOR XML AUTO,"+
			"\tELEMENTS , type) end "+
		",  "+
		"case gPaConEIni.TipoFacturaElectronica  "+
		"when 3 then "+ 
			"\t(select rtrim(b.TipoFacturaElectronica) as [iDenTarj],"+
      "rtrim(pr.desprocesadora) as [dRSProTar] , "+
			"\tiif(b.NUMTIPOTARJE='QRD' OR b.NUMTIPOTARJE='QRC', '2','1') as [iForProPa]  "+
			"\tfrom CAJATARJETAS gPagTarCD   "+ 
			"\tINNER JOIN TIPOTARJETA B ON B.CODTARJETA = gPagTarCD.CODTARJETA "+
			"\tINNER JOIN procesadoratarjeta pr ON pr.codprocesadora = b.codprocesadora " +
			 "\twhere gPagTarCD.codingreso = cf.codingreso  "+
			"FOR XML AUTO, ELEMENTS, type) "+
		"end   "+

"FROM TIPOFORMACOBRO gPaConEIni  "+ 
"INNER JOIN CAJAFACTURASCOBRADAS CFC ON CFC.CODVENTA = V.CODVENTA  "+ 
"INNER JOIN CAJAFORMACOBRO CF ON CF.CODINGRESO = CFC.CODINGRESO AND CF.CODFORCOBRO = gPaConEIni.CODFORCOBRO "+ 
"inner join MONEDA M ON M.CODMONEDA = CF.CODMONEDA  "+

"FOR XML AUTO, ELEMENTS, type)   "+ 
"from ventas gCamCond where codventa = v.codventa  "+
"FOR XML AUTO, ELEMENTS, type) "+
"when 1 then "+ 
"\tnull "+
"end as [gDtipDE],   "+
// sigue con totales gTotSub,

       "(select  "+
       "(select ltrim(str(isnull(sum(precioventabruto*iif(CANTIDADMINIMA=0, dsubExe.CANTIDADVENTA, dsubExe.CANTIDADMINIMA*dsubExe.CANTIDADENVASE)),0),20,0))  "+
       "from ventasdetalle  dSubExe where codventa=v.codventa and IVA = 0 FOR XML AUTO, ELEMENTS , type), "+
       "(select ltrim(str(isnull(sum(precioventabruto*iif(CANTIDADMINIMA=0, dsub5.CANTIDADVENTA, dsub5.CANTIDADMINIMA*dsub5.CANTIDADENVASE)),0),20,0)) from ventasdetalle dSub5 where codventa=v.codventa and IVA = 5 FOR XML AUTO, ELEMENTS, type) , "+
       "(select ltrim(str(isnull(sum(precioventabruto*iif(CANTIDADMINIMA=0, dsub10.CANTIDADVENTA, dsub10.CANTIDADMINIMA*dsub10.CANTIDADENVASE)),0),20,0)) from ventasdetalle dSub10 where codventa=v.codventa and IVA = 10 FOR XML AUTO, ELEMENTS, type), "+
       "(select ltrim(str(isnull(sum(precioventabruto*iif(CANTIDADMINIMA=0, dTotOpe.CANTIDADVENTA, dTotOpe.CANTIDADMINIMA*dTotOpe.CANTIDADENVASE)),0),20,0)) from ventasdetalle dTotOpe where codventa=v.codventa FOR XML AUTO, ELEMENTS, type), "+
       "(select ltrim(str(isnull(sum(SEDECO*-1),0),20,0)) from ventasdetalle dRedon where codventa=v.codventa FOR XML AUTO, ELEMENTS, type)  "+
       "from ventas gTotSub    where gTotSub.codventa=v.CODVENTA   FOR XML AUTO, ELEMENTS, type)   "+
       //termina subtotales
"from ventas v inner join empresa em on em.CODEMPRESA=v.CODEMPRESA inner join clientes cl on cl.codcliente=v.codcliente inner join moneda m on m.CODMONEDA=v.CODMONEDA where V.CODVENTA = @CODVENTA FOR XML PATH ('DE'), ROOT('rDE')   "+
"\t)";

        /// <summary>
        /// Lowered name of the group most recently opened by generarCodigo, used as the target
        /// object of the leaf lines that follow.
        /// </summary>
        public string currentCampo = "";
}
}
