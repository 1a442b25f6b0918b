#!/usr/bin/env python3
"""Makes the sample weather that the weather-server stand-in (WxServer) serves.

The stations are the 40 north-east US airports of 004_WorldData/data/Datafiles/AllAirports.csv and the
VORs/NDBs of VORData.bin/NDBData.bin (the stations the program itself knows). The weather comes from one
simple synoptic pattern, evaluated per station and hour: a low that deepens and crosses the region from
the west with a warm sector and a trailing cold front, followed by a high, all repeating every 72 hours
(the low and high fade in and out at the ends of the cycle, so hour 71 runs smoothly into hour 0).
Temperatures follow latitude, elevation, the air mass and the daily cycle; a seeded RNG gives each station
its own small, smooth offsets. From that model the script writes, for 72 hourly slots:

  data/metars.txt   slot|ICAO|METAR                 (one per station and hour)
  data/tafs.txt     slot|ICAO|TAF                   (larger airports, issued every 6 hours)
  data/aloft.txt    slot|ICAO|dir,kt,C/... 12 levels (3000..54000 ft, every 6 hours)
  data/sigmets.txt  ID|start|end|type(1=AIRMET,0=SIGMET)|name|VOR polygon|text
  data/pireps.txt   lat|lon|location|aircraft|report|time
  data/stations.txt ICAO|lat|lon|elev ft|name       (getairportsasa)
  data/navaids.txt  ident|lat|lon|elev ft|freq|name|VOR or NDB (getnavaidsasa, getniavds, getndbds)

"slot" is the UTC hour (yyyy-MM-dd HH) at which a report is the latest one; a METAR of slot HH was
observed at (HH-1):5x. The server re-dates the reports to the hour it is asked for (see WxServer.vb).
Run: python3 make_samples.py   (deterministic: same files every run)
"""
import math, os, random, struct
from datetime import datetime, timedelta

HERE = os.path.dirname(os.path.abspath(__file__))
WD = os.path.normpath(os.path.join(HERE, "..", "..", "..", "004_WorldData", "data", "Datafiles"))
OUT = os.path.join(HERE, "data")
S0 = datetime(2026, 4, 13, 0)      # first slot of the recorded cycle
CYCLE = 72
LEVELS = [3000, 6000, 9000, 12000, 18000, 24000, 30000, 34000, 39000, 44000, 49000, 54000]
rng = random.Random(20260413)

NAMES = {  # airport names for the station list
    "KBOS": "BOSTON LOGAN INTL", "KBED": "BEDFORD HANSCOM FLD", "KORH": "WORCESTER RGNL",
    "KPVD": "PROVIDENCE T F GREEN", "KACK": "NANTUCKET MEMORIAL", "KMVY": "MARTHAS VINEYARD",
    "KHYA": "HYANNIS BARNSTABLE MUNI", "KMHT": "MANCHESTER BOSTON RGNL", "KCON": "CONCORD MUNI",
    "KLEB": "LEBANON MUNI", "KPWM": "PORTLAND INTL JETPORT", "KBGR": "BANGOR INTL",
    "KBTV": "BURLINGTON INTL", "KBDL": "HARTFORD BRADLEY INTL", "KHVN": "NEW HAVEN TWEED",
    "KGON": "GROTON NEW LONDON", "KALB": "ALBANY INTL", "KSWF": "NEWBURGH STEWART INTL",
    "KHPN": "WHITE PLAINS WESTCHESTER CO", "KISP": "ISLIP LONG ISLAND MACARTHUR",
    "KJFK": "NEW YORK JOHN F KENNEDY INTL", "KLGA": "NEW YORK LA GUARDIA", "KEWR": "NEWARK LIBERTY INTL",
    "KTEB": "TETERBORO", "KTTN": "TRENTON MERCER", "KACY": "ATLANTIC CITY INTL",
    "KPHL": "PHILADELPHIA INTL", "KABE": "ALLENTOWN LEHIGH VALLEY INTL", "KAVP": "WILKES-BARRE SCRANTON INTL",
    "KMDT": "HARRISBURG INTL", "KBGM": "BINGHAMTON GREATER BINGHAMTON", "KITH": "ITHACA TOMPKINS RGNL",
    "KELM": "ELMIRA CORNING RGNL", "KSYR": "SYRACUSE HANCOCK INTL", "KROC": "ROCHESTER GREATER ROCHESTER INTL",
    "KBUF": "BUFFALO NIAGARA INTL", "KPIT": "PITTSBURGH INTL", "KBWI": "BALTIMORE WASHINGTON INTL",
    "KDCA": "WASHINGTON REAGAN NATIONAL", "KIAD": "WASHINGTON DULLES INTL",
}
TAF_SITES = ["KBOS", "KPVD", "KBDL", "KALB", "KBTV", "KPWM", "KBGR", "KMHT", "KJFK", "KLGA", "KEWR",
             "KPHL", "KBWI", "KDCA", "KIAD", "KPIT", "KBUF", "KROC", "KSYR", "KHPN", "KISP", "KACY"]
# a tropical cyclone south-east of Nantucket, reported as the weather of station K00 (the storm reports
# ASA_VirtualStations.Add_Hurricanes reads are those of K00..K15): position, then max wind after "KT MOVG AT"
STORM = ("K00", 40.0, -69.5, "TC ALPHA AT 40.0 -69.5 90 KT MOVG AT 90")
AIRCRAFT = ["B738", "A320", "E175", "CRJ9", "A321", "B712", "C172", "PA28", "BE20", "DH8D", "C208", "B752"]


def read_airports():
    out = []
    for line in open(os.path.join(WD, "AllAirports.csv")):
        p = line.strip().split(",")
        if len(p) >= 4:
            out.append((p[0], float(p[1]), float(p[2]), int(float(p[3]))))
    return out


def read_navaids(fname, kind):
    d = open(os.path.join(WD, fname), "rb").read()
    i, out = 0, []

    def rstr(i):
        n = shift = 0
        while True:
            b = d[i]; i += 1; n |= (b & 0x7F) << shift; shift += 7
            if b < 0x80:
                break
        return d[i:i + n].decode("utf-8"), i + n
    while i < len(d):
        n = d[i]; ident = d[i + 1:i + 1 + n].decode("ascii"); i += 1 + n + 1
        name, i = rstr(i); typ, i = rstr(i)
        lat, lon, elev, freq = struct.unpack("<ffff", d[i:i + 16]); i += 16
        out.append((ident, round(lat, 4), round(lon, 4), int(round(elev)), round(freq, 2), name, kind))
    return out


AIRPORTS = read_airports()
VORS = read_navaids("VORData.bin", "VOR")
NDBS = read_navaids("NDBData.bin", "NDB")
# each station's own offsets: temperature, cloudiness, wind, observation minute, smooth-noise phases
SOFF = {a[0]: dict(dt=rng.uniform(-1.5, 1.5), dc=rng.uniform(-0.08, 0.08), dw=rng.uniform(-3, 3),
                   mm=rng.choice([51, 52, 53, 54, 56]), ph=[rng.uniform(0, 6.283) for _ in range(6)])
        for a in AIRPORTS}


def smooth(ph, t, k):
    """Smooth noise in -1..1 with period CYCLE (three harmonics)."""
    return (math.sin(2 * math.pi * t / CYCLE + ph[k]) * 0.5 + math.sin(4 * math.pi * t / CYCLE + ph[(k + 1) % 6]) * 0.3
            + math.sin(6 * math.pi * t / CYCLE + ph[(k + 2) % 6]) * 0.2)


def systems(t):
    """Positions and strengths of the low and the high at cycle hour t."""
    f = (t % CYCLE) / CYCLE
    low = (-92 + 30 * f, 40.5 + 4.5 * f, 17 * math.sin(math.pi * f) ** 2)
    g = ((t - 36) % CYCLE) / CYCLE
    high = (-92 + 30 * g, 41.5 + 1.5 * g, 11 * math.sin(math.pi * g) ** 2)
    return low, high


def pressure(lat, lon, t):
    (lx, ly, la), (hx, hy, ha) = systems(t)
    c = math.cos(math.radians(lat))
    dl = ((lon - lx) * c) ** 2 + (lat - ly) ** 2
    dh = ((lon - hx) * c) ** 2 + (lat - hy) ** 2
    return 1015.0 - la * math.exp(-dl / 4.5 ** 2) + ha * math.exp(-dh / 7.0 ** 2)


def geowind(lat, lon, t):
    """Geostrophic flow (u east, v north) in knots from the pressure field."""
    e = 0.1
    c = math.cos(math.radians(lat))
    dpx = (pressure(lat, lon + e, t) - pressure(lat, lon - e, t)) / (2 * e * c)   # hPa per degree east
    dpy = (pressure(lat + e, lon, t) - pressure(lat - e, lon, t)) / (2 * e)       # hPa per degree north
    k = 7.5 * 1.944 * (1.0e-4 / (2 * 7.292e-5 * math.sin(math.radians(lat))))
    return -k * dpy, k * dpx


def wind_from(u, v):
    return (math.degrees(math.atan2(-u, -v)) + 360) % 360, math.hypot(u, v)


def airmass(lat, lon, t):
    """Returns (front offset dcf, warm sector weight, cold sector weight, cloudiness 0..1, dist to low)."""
    (lx, ly, la), (hx, hy, ha) = systems(t)
    c = math.cos(math.radians(lat))
    dx, dy = (lon - lx) * c, lat - ly
    dcf = dx - 0.8 * dy if dy < 0.5 else dx - 0.4          # ahead of the cold front when > 0
    s = la / 17.0
    warm = s * (1 / (1 + math.exp(-dcf / 0.5))) * (1 / (1 + math.exp((dy - 0.8) / 0.6))) * math.exp(-max(0, dx - 9) / 3)
    cold = s * (1 / (1 + math.exp(dcf / 0.7)))
    dlow = math.hypot(dx, dy)
    dhigh = math.hypot((lon - hx) * c, lat - hy)
    cl = (0.95 * s * math.exp(-dlow ** 2 / 3.2 ** 2)
          + 0.55 * s * math.exp(-((dx - 3.5) ** 2 + (dy - 1.5) ** 2) / 8.0)
          + 0.75 * s * math.exp(-dcf ** 2 / 0.5) * (1 if dy < 1 else 0.3)
          + 0.15 - 0.55 * (ha / 11.0) * math.exp(-dhigh ** 2 / 6.0 ** 2))
    return dcf, warm, cold, max(0.0, min(1.0, cl)), dlow


def surface(icao, lat, lon, elev, t, noise=True):
    """Surface weather at a station for cycle hour t (t may be fractional)."""
    so = SOFF[icao]
    n = (lambda k: smooth(so["ph"], t, k)) if noise else (lambda k: 0.0)
    when = S0 + timedelta(hours=t)
    hr = when.hour + when.minute / 60.0
    dcf, warm, cold, cl, dlow = airmass(lat, lon, t)
    if noise:
        cl = max(0.0, min(1.0, cl + so["dc"] + 0.08 * n(0)))
    u, v = geowind(lat, lon, t)
    gdir, gspd = wind_from(u, v)
    day = math.cos(2 * math.pi * (hr - 20) / 24)          # +1 mid afternoon local, -1 before dawn
    mix = 0.42 + 0.12 * day
    wdir = (gdir - 25 + (4 * n(1) if noise else 0)) % 360  # friction turns the wind toward the low
    wspd = max(0.0, gspd * mix + (so["dw"] + 2 * n(2) if noise else 0))
    base = 15.5 - 1.15 * (lat - 39) - 2.0 * elev / 1000.0
    t_c = base + (5.5 - 3.0 * cl) * day + 5.0 * warm - 6.0 * cold + (so["dt"] + 1.0 * n(3) if noise else 0)
    spread = max(0.3, (1.0 + 11.0 * (1 - cl)) * (0.65 + 0.35 * day))
    td = t_c - spread
    p = pressure(lat, lon, t)
    precip = ""
    ts = False
    if cl > 0.62:
        inten = "-" if cl < 0.76 else ("" if cl < 0.9 else "+")
        kind = "SN" if t_c <= 0.5 else ("RASN" if t_c < 2 else "RA")
        precip = inten + kind
        if warm > 0.35 and abs(dcf) < 1.3 and 16 <= hr <= 23.9 and t_c >= 14:
            ts = True
            precip = ("+" if cl > 0.85 else "") + "TSRA"
    vis = 10.0
    obsc = ""
    if precip:
        vis = {"-": 7.0, "+": 1.5}.get(precip[0], 4.0)
        if ts:
            vis = 2.0 if precip.startswith("+") else 5.0
    if spread < 1.2 and wspd < 6 and (hr < 13 or hr > 22):
        vis, obsc = (0.25, "FG") if spread < 0.6 else (3.0, "BR")
    elif precip and spread < 2.0:
        vis, obsc = min(vis, 4.0), "BR"
    if noise and vis < 10:
        vis = vis * (1 + 0.15 * n(4))
    # clouds from the cloudiness index
    if cl > 0.88:
        layers = [("OVC", 400 + 500 * (1 - cl) * 8)]
    elif cl > 0.72:
        layers = [("BKN", 900 + 1600 * (0.88 - cl) / 0.16), ("OVC", 3500)]
    elif cl > 0.56:
        layers = [("SCT", 2500), ("BKN", 4000 + 3000 * (0.72 - cl) / 0.16), ("OVC", 9000)]
    elif cl > 0.4:
        layers = [("FEW", 3500), ("SCT", 6000), ("BKN", 20000)]
    elif cl > 0.25:
        layers = [("FEW", 5000), ("SCT", 25000)]
    elif cl > 0.15:
        layers = [("FEW", 25000)]
    else:
        layers = []
    if noise:
        layers = [(c, h * (1 + 0.12 * n(5))) for c, h in layers]
    if obsc == "FG" and vis <= 0.25:
        layers = [("VV", 100)]
    if ts:
        layers = [("SCT", 3000), ("BKN", 4500, "CB"), ("OVC", 10000)]
    return dict(wdir=wdir, wspd=wspd, gust=(wspd + 9 if wspd >= 14 and day > -0.2 else 0), t=t_c, td=td,
                p=p, vis=vis, wx=" ".join(x for x in (precip, obsc) if x), layers=layers, cl=cl, ts=ts)


def fmt_wind(d, s, g=0):
    s = int(round(s))
    if s < 1:
        return "00000KT"
    if s < 4:
        return "VRB%02dKT" % s
    dd = int(round(d / 10.0)) * 10 % 360 or 360
    return "%03d%02d%sKT" % (dd, s, ("G%02d" % int(round(g))) if g and g > s + 5 else "")


def fmt_vis(v, taf=False):
    if taf and v >= 6:
        return "P6SM"
    if v >= 9.5:
        return "10SM"
    if v >= 3:
        return "%dSM" % int(round(v))
    for lim, txt in ((2.25, "2SM"), (1.75, "1 3/4SM"), (1.25, "1 1/2SM"), (0.88, "1SM"), (0.63, "3/4SM"),
                     (0.38, "1/2SM"), (0.2, "1/4SM")):
        if v >= lim:
            return txt
    return "M1/4SM"


def fmt_clouds(layers):
    if not layers:
        return "SKC"
    out = []
    for L in layers:
        h = int(round(L[1] / 100.0))
        h = h if h < 50 else int(round(h / 10.0)) * 10
        out.append("%s%03d%s" % (L[0], max(1, h), L[2] if len(L) > 2 else ""))
    return " ".join(out)


def fmt_t(x):
    r = int(round(x))
    return ("M%02d" % -r) if r < 0 else "%02d" % r


def metar(a, slot):
    icao, lat, lon, elev = a
    mm = SOFF[icao]["mm"]
    obs = S0 + timedelta(hours=slot - 1, minutes=mm)
    w = surface(icao, lat, lon, elev, slot - 1 + mm / 60.0)
    slp = w["p"]
    alt = slp * 0.0295300
    parts = [icao, obs.strftime("%d%H%MZ"), fmt_wind(w["wdir"], w["wspd"], w["gust"]), fmt_vis(w["vis"])]
    if w["wx"]:
        parts.append(w["wx"])
    cl = fmt_clouds(w["layers"])
    parts.append("CLR" if cl == "SKC" else cl)
    parts += ["%s/%s" % (fmt_t(w["t"]), fmt_t(w["td"])), "A%04d" % int(round(alt * 100))]
    tt = lambda x: ("1" if x < 0 else "0") + "%03d" % int(round(abs(x) * 10))
    parts += ["RMK", "AO2", "SLP%03d" % (int(round(slp * 10)) % 1000), "T" + tt(w["t"]) + tt(w["td"])]
    return " ".join(parts)


def taf(a, slot):
    """TAF issued 40 minutes before the slot hour, valid 24 hours (30 at the largest sites)."""
    icao, lat, lon, elev = a
    issue = S0 + timedelta(hours=slot, minutes=-40)
    start = S0 + timedelta(hours=slot)
    hours = 30 if icao in ("KBOS", "KJFK", "KEWR", "KPHL", "KIAD", "KDCA", "KBWI", "KLGA") else 24
    end = start + timedelta(hours=hours)

    def dh(d, allow24=False):
        if allow24 and d.hour == 0:
            d2 = d - timedelta(days=1)
            return "%02d24" % d2.day
        return d.strftime("%d%H")

    def cond(h):
        w = surface(icao, lat, lon, elev, slot + h, noise=False)
        return w, (fmt_wind(w["wdir"], w["wspd"], w["gust"]), fmt_vis(w["vis"], True), w["wx"],
                   fmt_clouds([L for L in w["layers"] if L[1] < 26000]))

    w0, c0 = cond(0)
    groups = ["TAF", icao, issue.strftime("%d%H%MZ"), "%s/%s" % (dh(start), dh(end, True))]
    groups += [x for x in c0 if x]
    last_h, last = 0, c0
    for h in range(3, hours, 3):
        w, c = cond(h)
        if w["ts"] and not w0["ts"]:
            t1 = start + timedelta(hours=h)
            groups += ["TEMPO", "%s/%s" % (dh(t1), dh(t1 + timedelta(hours=3), True)), "2SM", "+TSRA", "BKN035CB"]
            w0 = w
            continue
        w0 = w
        changed = (c[1] != last[1] or c[2] != last[2] or c[3].split(" ")[0][:3] != last[3].split(" ")[0][:3]
                   or abs(int(c[0][3:5] if c[0][:3] != "VRB" else 3) - int(last[0][3:5] if last[0][:3] != "VRB" else 3)) >= 8)
        if changed and h - last_h >= 3:
            groups += ["FM" + (start + timedelta(hours=h)).strftime("%d%H%M")] + [x for x in c if x]
            last_h, last = h, c
    return " ".join(groups)


def aloft_levels(lat, lon, t, elev=0):
    u, v = geowind(lat, lon, t)
    gdir, gspd = wind_from(u, v)
    (lx, ly, la), (hx, hy, ha) = systems(t)
    jet = 78 + 45 * la / 17.0 + 10 * ha / 11.0
    tsfc = 15.5 - 1.15 * (lat - 39) + 5.0 * airmass(lat, lon, t)[1] - 6.0 * airmass(lat, lon, t)[2]
    out = []
    for h in LEVELS:
        f = min(1.0, h / 34000.0)
        # veer toward the westerly jet with height (shortest way round)
        diff = ((265 - gdir + 540) % 360) - 180
        d = (gdir + diff * f * 0.8) % 360
        s = gspd + (jet - gspd) * f ** 1.3
        if h > 34000:                  # weaker above the jet, 8 kt less every 5000 ft
            s = max(5.0, s - 8 * (h - 34000) / 5000.0)
        temp = max(-57.0, tsfc - 1.98 * h / 1000.0)
        out.append((h, d, s, temp))
    return out


def aloft(a, slot):
    icao, lat, lon, elev = a
    return "/".join("%d,%d,%d" % (int(round(d / 10.0)) * 10 % 360 or 360, int(round(s)), int(round(t)))
                    for h, d, s, t in aloft_levels(lat, lon, slot))


def hull(points):
    pts = sorted(set(points))
    if len(pts) < 3:
        return pts
    cross = lambda o, a, b: (a[0] - o[0]) * (b[1] - o[1]) - (a[1] - o[1]) * (b[0] - o[0])
    lower, upper = [], []
    for p in pts:
        while len(lower) >= 2 and cross(lower[-2], lower[-1], p) <= 0:
            lower.pop()
        lower.append(p)
    for p in reversed(pts):
        while len(upper) >= 2 and cross(upper[-2], upper[-1], p) <= 0:
            upper.pop()
        upper.append(p)
    return lower[:-1] + upper[:-1]


def poly_of(vors):
    h = hull([(v[2], v[1], v[0]) for v in vors])
    ids = [p[2] for p in h]
    return ids + [ids[0]] if ids else ids


def sigmets():
    out = []
    counter = 1
    states = "ME NH VT MA RI CT NY NJ PA MD DE"
    for slot in range(3, CYCLE + 3, 6):          # AIRMETs issued at 0245, 0845, 1445, 2045
        issue = S0 + timedelta(hours=slot, minutes=-15)
        until = issue + timedelta(hours=6, minutes=15)
        mid = slot + 3
        sierra, tango, zulu, jet = [], [], [], []
        for v in VORS:
            dcf, warm, cold, cl, dlow = airmass(v[1], v[2], mid)
            lv = aloft_levels(v[1], v[2], mid)
            if cl > 0.72:
                sierra.append(v)
            if max(s for h, d, s, t in lv if h <= 12000) > 45:
                tango.append(v)
            if max(s for h, d, s, t in lv if h >= 30000) >= 80:     # near the jet stream
                jet.append(v)
            frz = next((h for h, d, s, t in lv if t <= 0), 99999)
            if cl > 0.56 and 2000 <= frz <= 14000:
                zulu.append(v)
        for name, vs, what in (("SIERRA", sierra, "IFR. CIG BLW 010/VIS BLW 3SM PCPN/BR."),
                               ("TANGO", tango, "MOD TURB BLW FL180."),
                               ("ZULU", zulu, "MOD ICE BTN FRZLVL AND FL180."),
                               ("TANGO", jet, "MOD TURB BTN FL240 AND FL410.")):
            if len(vs) >= 3:
                poly = poly_of(vs)
                text = ("WAUS41 KKCI %s BOS%s WA %s AIRMET %s UPDT %d FOR %s VALID UNTIL %s . AIRMET %s %s FROM %s %s "
                        "CONDS CONTG BYD %sZ." % (issue.strftime("%d%H%M"), name[0], issue.strftime("%d%H%M"), name,
                                                  slot // 6 + 1, {"SIERRA": "IFR", "TANGO": "TURB", "ZULU": "ICE"}[name],
                                                  until.strftime("%d%H%M"), what.split(".")[0], states,
                                                  " TO ".join(poly), what, until.strftime("%H")))
                out.append(("WA%04d" % counter, issue, until, 1, "AIRMET " + name, " ".join(poly), text))
                counter += 1
    for slot in range(CYCLE):                      # convective SIGMETs at H55, valid 2 hours
        issue = S0 + timedelta(hours=slot, minutes=-5)
        until = issue + timedelta(hours=2)
        storms = []
        for v in VORS:
            st = surface("KBOS", v[1], v[2], v[3], slot + 1, noise=False)
            if st["ts"]:
                storms.append(v)
        if len(storms) >= 3:
            poly = poly_of(storms)
            u, vv = geowind(storms[0][1], storms[0][2], slot)
            mdir, mspd = wind_from(u, vv)
            name = "%dE" % (counter % 60 + 1)
            text = ("WSUS31 KKCI %s SIGE CONVECTIVE SIGMET %s VALID UNTIL %s FROM %s LINE TS 30 NM WIDE "
                    "MOV FROM %03d%02dKT. TOPS TO FL400." % (issue.strftime("%d%H%M"), name, until.strftime("%d%H%M"),
                                                          " TO ".join(poly), int(round(mdir / 10.0)) * 10 % 360,
                                                          int(round(mspd * 0.6))))
            out.append(("WS%04d" % counter, issue, until, 0, "CONVECTIVE SIGMET " + name, " ".join(poly), text))
            counter += 1
    return out


def pireps():
    out = []
    dirs = ["N", "NE", "E", "SE", "S", "SW", "W", "NW"]
    for slot in range(CYCLE):
        for _ in range(2):
            v = rng.choice(VORS)
            k = rng.randrange(8)
            dist = rng.choice([5, 10, 15, 20, 25, 30])
            brg = k * 45
            lat = v[1] + dist / 60.0 * math.cos(math.radians(brg))
            lon = v[2] + dist / 60.0 * math.sin(math.radians(brg)) / math.cos(math.radians(v[1]))
            when = S0 + timedelta(hours=slot, minutes=rng.randrange(60))
            tc = slot + when.minute / 60.0
            ac = rng.choice(AIRCRAFT)
            fl = rng.choice([30, 50, 60, 80, 100, 120] if ac in ("C172", "PA28", "C208") else [60, 100, 140, 180, 240, 300, 340, 370])
            lv = aloft_levels(lat, lon, tc)
            h = fl * 100
            below = [x for x in lv if x[0] <= h] or lv[:1]
            above = [x for x in lv if x[0] >= h] or lv[-1:]
            lo, hi = below[-1], above[0]
            f = 0 if hi[0] == lo[0] else (h - lo[0]) / (hi[0] - lo[0])
            tmp = lo[3] + (hi[3] - lo[3]) * f
            wd = lo[1] + (((hi[1] - lo[1] + 540) % 360) - 180) * f
            ws = lo[2] + (hi[2] - lo[2]) * f
            shear = abs(hi[2] - lo[2]) / max(1, (hi[0] - lo[0]) / 1000.0) if hi[0] != lo[0] else 0
            dcf, warm, cold, cl, dlow = airmass(lat, lon, tc)
            tb = "MOD" if shear > 4 or (ws > 60 and h < 12000) else ("LGT" if shear > 2 or ws > 40 else "NEG")
            incloud = cl > 0.56 and h < 18000
            ic = ("MOD RIME" if cl > 0.75 else "LGT RIME") if incloud and -15 <= tmp <= 0 else "NEG"
            base = int(round((400 + 9000 * (1 - cl)) / 100.0))
            sky = ("OVC%03d-TOP%03d" % (base, 120 + int(cl * 100))) if cl > 0.56 else ("SCT%03d" % base if cl > 0.3 else "SKC")
            rep = "%s %s /OV %s%03d%03d/TM %s/FL%03d/TP %s/SK %s/TA %s/WV %03d%02dKT/TB %s/IC %s" % (
                v[0], "UUA" if tb == "MOD" and ic.startswith("MOD") else "UA", v[0], brg or 360, dist,
                when.strftime("%H%M"), fl, ac, sky, fmt_t(tmp), int(round(wd / 10.0)) * 10 % 360 or 360,
                int(round(ws)), tb, ic)
            out.append(("%.3f" % lat, "%.3f" % lon, "%d %s %s" % (dist, dirs[k], v[0]), ac, rep,
                        when.strftime("%Y-%m-%d %H:%M:%S")))
    return out


def main():
    os.makedirs(OUT, exist_ok=True)
    slotname = lambda k: (S0 + timedelta(hours=k)).strftime("%Y-%m-%d %H")
    with open(os.path.join(OUT, "stations.txt"), "w", newline="\n") as f:
        f.write("# ICAO|lat|lon|elevation ft|name  (from 004 AllAirports.csv)\n")
        for a in AIRPORTS:
            f.write("%s|%.4f|%.4f|%d|%s\n" % (a[0], a[1], a[2], a[3], NAMES.get(a[0], a[0])))
        f.write("%s|%.4f|%.4f|0|TROPICAL CYCLONE REPORT\n" % STORM[:3])
    with open(os.path.join(OUT, "navaids.txt"), "w", newline="\n") as f:
        f.write("# ident|lat|lon|elevation ft|freq (VOR MHz, NDB kHz)|name|VOR or NDB  (from 004 VORData.bin/NDBData.bin)\n")
        for v in VORS + NDBS:
            f.write("%s|%.4f|%.4f|%d|%.2f|%s|%s\n" % v)
    with open(os.path.join(OUT, "metars.txt"), "w", newline="\n") as f:
        f.write("# slot (UTC hour the report is the latest)|ICAO|METAR   cycle of %d hours from %s\n" % (CYCLE, slotname(0)))
        for k in range(CYCLE):
            for a in AIRPORTS:
                f.write("%s|%s|%s\n" % (slotname(k), a[0], metar(a, k)))
            f.write("%s|%s|%s %s %s\n" % (slotname(k), STORM[0], STORM[0], (S0 + timedelta(hours=k, minutes=-10)).strftime("%d%H%MZ"), STORM[3]))
    with open(os.path.join(OUT, "tafs.txt"), "w", newline="\n") as f:
        f.write("# slot (UTC hour from which the TAF is the latest)|ICAO|TAF\n")
        for k in range(0, CYCLE, 6):
            for a in AIRPORTS:
                if a[0] in TAF_SITES:
                    f.write("%s|%s|%s\n" % (slotname(k), a[0], taf(a, k)))
    with open(os.path.join(OUT, "aloft.txt"), "w", newline="\n") as f:
        f.write("# slot|ICAO|dir,kt,C for %s ft\n" % ",".join(str(x) for x in LEVELS))
        for k in range(0, CYCLE, 6):
            for a in AIRPORTS:
                f.write("%s|%s|%s\n" % (slotname(k), a[0], aloft(a, k)))
    with open(os.path.join(OUT, "sigmets.txt"), "w", newline="\n") as f:
        f.write("# ID|issued|valid until|type (1 AIRMET, 0 SIGMET)|name|polygon (VOR idents)|text\n")
        for s in sigmets():
            f.write("%s|%s|%s|%d|%s|%s|%s\n" % (s[0], s[1].strftime("%Y-%m-%d %H:%M:%S"),
                                                 s[2].strftime("%Y-%m-%d %H:%M:%S"), s[3], s[4], s[5], s[6]))
    with open(os.path.join(OUT, "pireps.txt"), "w", newline="\n") as f:
        f.write("# lat|lon|location|aircraft type|report|time (UTC)\n")
        for p in pireps():
            f.write("|".join(p) + "\n")


if __name__ == "__main__":
    main()
