#!/usr/bin/env python3
"""Stand-in for the forecast feed server that FUIServer's weather command reads.

Serves /forecastrss?p=CODE&u=f|c on 127.0.0.1 (port 13080, or the first argument) for the
locations in locations.csv beside this file: an RSS feed with yweather:location,
yweather:condition and yweather:forecast for today and tomorrow, dated "dd Mon yyyy" by this
machine's local date. The table is in Fahrenheit; u=c gives Celsius. An unknown code gives a
feed without yweather elements.
"""
import csv
import datetime
import os
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import parse_qs, urlparse
from xml.sax.saxutils import quoteattr, escape

MONTHS = ["Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"]
TEMPERATURES = ["now_temp", "today_low", "today_high", "tomorrow_low", "tomorrow_high"]

with open(os.path.join(os.path.dirname(os.path.abspath(__file__)), "locations.csv"), newline="") as f:
    LOCATIONS = {row["code"]: row for row in csv.DictReader(line for line in f if not line.startswith("#"))}


def feed_date(day):
    return "%02d %s %d" % (day.day, MONTHS[day.month - 1], day.year)


def element(name, **attributes):
    return "<yweather:%s %s/>" % (name, " ".join("%s=%s" % (k, quoteattr(v)) for k, v in attributes.items()))


def feed(code, units):
    row = LOCATIONS.get(code)
    if row is None:
        return ('<rss version="2.0" xmlns:yweather="urn:yweather"><channel>'
                "<description>City not found</description></channel></rss>")
    row = dict(row)
    if units == "c":
        for key in TEMPERATURES:
            row[key] = str(round((int(row[key]) - 32) * 5 / 9))
    today = datetime.date.today()
    tomorrow = today + datetime.timedelta(days=1)
    place = "%s, %s" % (row["city"], row["region"] or row["country"])
    return "".join([
        '<?xml version="1.0" encoding="UTF-8"?>',
        '<rss version="2.0" xmlns:yweather="urn:yweather"><channel>',
        "<title>Weather - %s</title>" % escape(place),
        element("location", city=row["city"], region=row["region"], country=row["country"]),
        "<item><title>Conditions for %s</title>" % escape(place),
        element("condition", text=row["now_text"], code=row["now_code"], temp=row["now_temp"]),
        element("forecast", date=feed_date(today), low=row["today_low"], high=row["today_high"],
                text=row["today_text"], code=row["today_code"]),
        element("forecast", date=feed_date(tomorrow), low=row["tomorrow_low"], high=row["tomorrow_high"],
                text=row["tomorrow_text"], code=row["tomorrow_code"]),
        "</item></channel></rss>",
    ])


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlparse(self.path)
        if url.path != "/forecastrss":
            self.send_error(404)
            return
        query = parse_qs(url.query)
        body = feed(query.get("p", [""])[0], query.get("u", ["f"])[0]).encode("utf-8")
        self.send_response(200)
        self.send_header("Content-Type", "text/xml; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


if __name__ == "__main__":
    port = int(sys.argv[1]) if len(sys.argv) > 1 else 13080
    ThreadingHTTPServer(("127.0.0.1", port), Handler).serve_forever()
