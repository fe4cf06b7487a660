#!/usr/bin/env python3
"""Stand-in for the federal e-invoice SOAP service (deliverInvoice), which can't be had here.

A small local server on 127.0.0.1. It reads the SOAP envelope that xml_send builds, checks the
WS-Security account against the one it was started with (a wrong one is refused with HTTP 403),
decodes the Base64 invoice and checks it (well-formed, root Invoice in an ebInterface namespace,
the elements an invoice must have), and answers with deliverInvoiceInvoiceOutput: an Error with
one ErrorDetail per finding (plus InfoInvoiceNumber), or Success with a new DocumentID. Accepted
live deliveries (the invoice and its attachment) are kept under their DocumentID in the folder
given by --store; a test delivery (test="true" or the test path) keeps nothing.

    python3 erb_service.py --port 8089 --user USER --password PWD --store DIR
"""
import argparse, base64, os, uuid
import xml.etree.ElementTree as ET
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from xml.sax.saxutils import escape

WSSE = "{http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd}"
ERB = "{http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/}"
EBI = "http://www.ebinterface.at/schema/"
REQUIRED = [("InvoiceNumber", "InvoiceNumber"), ("InvoiceDate", "InvoiceDate"),
            ("Biller.VATIdentificationNumber", "Biller/VATIdentificationNumber"),
            ("InvoiceRecipient", "InvoiceRecipient"),
            ("Details.ItemList.ListLineItem", "Details/ItemList/ListLineItem"),
            ("TotalGrossAmount", "TotalGrossAmount"), ("PayableAmount", "PayableAmount")]


def check_invoice(data):
    """The findings (field, code, message) and the invoice number of one decoded invoice."""
    try:
        root = ET.fromstring(data)
    except ET.ParseError as e:
        return [("Invoice", "0001", "Invoice is not well-formed XML: %s" % e)], ""
    ns = root.tag[1:root.tag.index("}")] if root.tag.startswith("{") else ""
    if root.tag.split("}")[-1] != "Invoice" or not ns.startswith(EBI):
        return [("Invoice", "0002", "Root element is not an ebInterface Invoice.")], ""
    q = lambda path: "/".join("{%s}%s" % (ns, p) for p in path.split("/"))
    number = (root.findtext(q("InvoiceNumber")) or "").strip()
    findings = [(field, "0010", "Element %s is missing or empty." % field)
                for field, path in REQUIRED
                if root.find(q(path)) is None or (not len(root.find(q(path))) and not (root.find(q(path)).text or "").strip())]
    return findings, number


def answer(body):
    return ('<?xml version="1.0" encoding="UTF-8"?><env:Envelope xmlns:env="http://schemas.xmlsoap.org/soap/envelope/">'
            '<env:Body><deliverInvoiceInvoiceOutput xmlns="%s">%s</deliverInvoiceInvoiceOutput></env:Body></env:Envelope>'
            % (ERB[1:-1], body)).encode("utf-8")


class Handler(BaseHTTPRequestHandler):
    def do_POST(self):
        opts = self.server.opts
        data = self.rfile.read(int(self.headers.get("Content-Length", 0)))
        try:
            env = ET.fromstring(data)
        except ET.ParseError:
            return self.reply(400, b"envelope is not well-formed XML")
        if (env.findtext(".//%sUsername" % WSSE) != opts.user or env.findtext(".//%sPassword" % WSSE) != opts.password):
            return self.reply(403, b"Forbidden: wrong user or password")
        request = env.find(".//%sdeliverInvoiceInvoiceInput" % ERB)
        if request is None or request.find(ERB + "Invoice") is None:
            return self.reply(400, b"no deliverInvoiceInvoiceInput")
        invoice = base64.b64decode("".join((request.findtext(ERB + "Invoice") or "").split()))
        attachments = [(a.get("name") or "attachment", base64.b64decode("".join((a.text or "").split())))
                       for a in request.findall(ERB + "EmbeddedAttachment")]
        settings = request.find(ERB + "Settings")
        test = ".test/" in self.path or (settings is not None and settings.get("test") == "true")
        findings, number = check_invoice(invoice)
        if findings:
            findings.append(("InfoInvoiceNumber", "0033", number))
            body = "<Error>%s</Error>" % "".join(
                "<ErrorDetail><ErrorCode>%s</ErrorCode><Field>%s</Field><Message>%s</Message></ErrorDetail>"
                % (escape(c), escape(f), escape(m)) for f, c, m in findings)
            return self.reply(200, answer(body))
        document_id = str(uuid.uuid4())
        if not test:
            folder = os.path.join(opts.store, document_id)
            os.makedirs(folder)
            with open(os.path.join(folder, "invoice.xml"), "wb") as fh:
                fh.write(invoice)
            for name, content in attachments:
                with open(os.path.join(folder, os.path.basename(name)), "wb") as fh:
                    fh.write(content)
        self.reply(200, answer("<Success><DocumentID>%s</DocumentID></Success>" % document_id))

    def log_message(self, *args):
        pass

    def reply(self, status, content):
        self.send_response(status)
        self.send_header("Content-Type", "text/xml; charset=UTF-8")
        self.send_header("Content-Length", str(len(content)))
        self.send_header("Connection", "close")
        self.end_headers()
        self.wfile.write(content)


if __name__ == "__main__":
    parser = argparse.ArgumentParser()
    parser.add_argument("--port", type=int, default=8089)
    parser.add_argument("--user", required=True)
    parser.add_argument("--password", required=True)
    parser.add_argument("--store", required=True)
    opts = parser.parse_args()
    os.makedirs(opts.store, exist_ok=True)
    server = ThreadingHTTPServer(("127.0.0.1", opts.port), Handler)
    server.opts = opts
    server.serve_forever()
