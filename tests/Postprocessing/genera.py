#!/usr/bin/env python3
# Dati sintetici per il postprocessing: effemeridi broadcast GPS (base.24n), base Rinex 2.11
# (base.24o), rover Rinex 3.02 fermo 60 s su ogni punto (rover.obs), database del controller
# (controller.db, tabelle Point e GPSCoordinate di 008) e coordinate vere (vero.txt); le stesse
# osservazioni del rover come log u-blox (rover.ubx, UBX-RXM-RAWX) e NovAtel (rover.log, RANGEB);
# basi Rinex 2 senza ora di fine (base2_*.24o) e il rover con un evento di nuova stazione (rover_evento.obs).
# Codice e fase L1/L2 senza rumore né atmosfera, ambiguità intere. Uso: genera.py cartella
import math, os, random, re, sqlite3, struct, sys, zlib

C, MU, OMGE = 299792458.0, 3.986005e14, 7.2921151467e-5
LAM = (C / 1575.42e6, C / 1227.60e6)
A_WGS, E2 = 6378137.0, 0.00669437999014
WEEK, TOE = 2305, 2 * 86400 + 36000.0          # 2024-03-12 10:00:00 GPST
PASSO, EPOCHE = 5, 12                           # 12 epoche ogni 5 s per punto
DHB, HP = 1.5, 1.8                              # altezza antenna base e palina rover
dir_ = sys.argv[1]
os.makedirs(dir_, exist_ok=True)


def xyz(lat, lon, h):
    f, l = math.radians(lat), math.radians(lon)
    n = A_WGS / math.sqrt(1 - E2 * math.sin(f) ** 2)
    return [(n + h) * math.cos(f) * math.cos(l), (n + h) * math.cos(f) * math.sin(l), (n * (1 - E2) + h) * math.sin(f)]


def su(lat, lon):
    f, l = math.radians(lat), math.radians(lon)
    return [math.cos(f) * math.cos(l), math.cos(f) * math.sin(l), math.sin(f)]


def satpos(e, t):
    tk = t - TOE
    a = e['sqrtA'] ** 2
    m = e['M0'] + math.sqrt(MU / a ** 3) * tk
    ea = m
    for _ in range(30):
        ea = m + e['e'] * math.sin(ea)
    u = math.atan2(math.sqrt(1 - e['e'] ** 2) * math.sin(ea), math.cos(ea) - e['e']) + e['omg']
    r, i = a * (1 - e['e'] * math.cos(ea)), e['i0']
    o = e['OMG0'] - OMGE * tk - OMGE * TOE
    x, y = r * math.cos(u), r * math.sin(u)
    dts = -2 * math.sqrt(MU * a) * e['e'] * math.sin(ea) / C ** 2
    return [x * math.cos(o) - y * math.cos(i) * math.sin(o), x * math.sin(o) + y * math.cos(i) * math.cos(o), y * math.sin(i)], dts


def misura(e, t, rr):
    tau = 0.075
    for _ in range(5):
        rs, dts = satpos(e, t - tau)
        rho = math.dist(rs, rr) + OMGE * (rs[0] * rr[1] - rs[1] * rr[0]) / C
        tau = rho / C
    return rho - C * dts, rs


def elev(rs, rr, lat, lon):
    d = [a - b for a, b in zip(rs, rr)]
    return math.degrees(math.asin(sum(a * b for a, b in zip(d, su(lat, lon))) / math.dist(rs, rr)))


random.seed(7)
base = (45.40, 11.00, 50.0)
punti = {'P1': (45.4004, 11.0006, 51.2), 'P2': (45.3995, 11.0011, 49.4), 'P3': (45.4009, 10.9991, 50.7)}
rb = xyz(*base)
rba = [a + DHB * b for a, b in zip(rb, su(*base[:2]))]
sats = {}
while len(sats) < 8:
    e = dict(sqrtA=5153.6, e=0.005, i0=math.radians(55), omg=0.3, OMG0=random.uniform(-math.pi, math.pi), M0=random.uniform(-math.pi, math.pi))
    if elev(satpos(e, TOE)[0], rb, *base[:2]) > 25:
        sats[len(sats) + 1] = e
amb = {(s, f): random.randint(-500000, 500000) for s in sats for f in (0, 1)}


def cal(t):
    s = int(t) - 2 * 86400
    return 2024, 3, 12, s // 3600, s % 3600 // 60, t % 60


def d19(v):
    return ('%19.12E' % v).replace('E', 'D')


with open(os.path.join(dir_, 'base.24n'), 'w') as f:
    f.write('     2.11           N: GPS NAV DATA                         RINEX VERSION / TYPE\n')
    f.write('                                                            END OF HEADER\n')
    for s, e in sats.items():
        orb = [1, 0, 0, e['M0'], 0, e['e'], 0, e['sqrtA'], TOE, 0, e['OMG0'], 0, e['i0'], 0, e['omg'], 0,
               0, 1, WEEK, 0, 2.0, 0, 0, 1, TOE - 3600, 4, 0, 0]
        f.write('%2d 24  3 12 10  0  0.0' % s + d19(0) * 3 + '\n')
        for k in range(0, 28, 4):
            f.write('   ' + ''.join(d19(v) for v in orb[k:k + 4]) + '\n')

t0, t1 = TOE, TOE + PASSO * (EPOCHE * len(punti) - 1)
epoche = [t0 + PASSO * k for k in range(EPOCHE * len(punti))]


def testata(ver, nome, pos, dh, tipi):
    h = ['%9.2f           OBSERVATION DATA    G (GPS)             RINEX VERSION / TYPE' % ver,
         'genera.py           test                20240312 100000 GPS PGM / RUN BY / DATE',
         '%-60sMARKER NAME' % nome, '%-60sANT # / TYPE' % '',
         '%14.4f%14.4f%14.4f                  APPROX POSITION XYZ' % tuple(pos),
         '%14.4f%14.4f%14.4f                  ANTENNA: DELTA H/E/N' % (dh, 0, 0), tipi,
         '%10.3f                                                  INTERVAL' % PASSO]
    for t, et in ((t0, 'FIRST'), (t1, 'LAST')):
        h.append('%6d%6d%6d%6d%6d%13.7f     GPS         %-20s' % (cal(t) + ('TIME OF %s OBS' % et,)))
    return '\n'.join(h + ['%-60sEND OF HEADER' % '']) + '\n'


def oss(rr, t):
    out = []
    for s, e in sats.items():
        p, rs = misura(e, t, rr)
        if elev(rs, rr, *base[:2]) > 10:
            out.append((s, p, [p / LAM[f] + amb[s, f] for f in (0, 1)]))
    return out


with open(os.path.join(dir_, 'base.24o'), 'w') as f:
    f.write(testata(2.11, 'BASE', rb, DHB, '     4    C1    L1    L2    P2                              # / TYPES OF OBSERV'))
    for t in epoche:
        o = oss(rba, t)
        f.write(' 24  3 12%3d%3d%11.7f  0%3d' % (cal(t)[3:] + (len(o),)) + ''.join('G%02d' % s for s, _, _ in o) + '\n')
        for s, p, l in o:
            f.write('%14.3f  %14.3f  %14.3f  %14.3f  \n' % (p, l[0], l[1], p))
vero, rov = [], []
with open(os.path.join(dir_, 'rover.obs'), 'w') as f:
    f.write(testata(3.02, 'ROVER', xyz(*punti['P1']), 0, 'G    4 C1C L1C C2W L2W                                      SYS / # / OBS TYPES'))
    for k, t in enumerate(epoche):
        pt = punti['P%d' % (k // EPOCHE + 1)]
        o = oss([a + HP * b for a, b in zip(xyz(*pt), su(*pt[:2]))], t)
        rov.append((t, o))
        f.write('> %4d %02d %02d %02d %02d%11.7f  0%3d\n' % (cal(t) + (len(o),)))
        for s, p, l in o:
            f.write('G%02d%14.3f  %14.3f  %14.3f  %14.3f  \n' % (s, p, l[0], l[1], p))

# Basi Rinex 2 senza l'ora di fine in testata, che si prende dalle epoche: con i tipi di osservazione
# dati (oltre 5 un satellite va su più righe, oltre 9 i tipi continuano su una seconda riga) e con
# satelliti finti oltre gli 8 veri (oltre 12 la lista dell'epoca continua su altre righe)
def base2(nome, tipi, finti):
    r = ['%6d' % len(tipi) + ''.join('%6s' % t for t in tipi[:9])] + [' ' * 6 + ''.join('%6s' % t for t in tipi[k:k + 9]) for k in range(9, len(tipi), 9)]
    with open(os.path.join(dir_, nome), 'w') as f:
        f.write(''.join(h for h in testata(2.11, 'BASE', rb, DHB, '\n'.join('%-60s# / TYPES OF OBSERV' % x for x in r)).splitlines(True) if 'TIME OF LAST' not in h))
        for t in epoche:
            o = oss(rba, t)
            o += [(20 + k, o[0][1], o[0][2]) for k in range(finti)]
            sv = ['G%02d' % s for s, _, _ in o]
            f.write(' 24  3 12%3d%3d%11.7f  0%3d' % (cal(t)[3:] + (len(o),)) + ('\n' + ' ' * 32).join(''.join(sv[k:k + 12]) for k in range(0, len(sv), 12)) + '\n')
            for s, p, l in o:
                v = [{'L1': l[0], 'L2': l[1]}.get(x, p) for x in tipi]
                f.write(''.join('%14.3f  ' % x + ('\n' if k % 5 == 4 or k == len(v) - 1 else '') for k, x in enumerate(v)))


base2('base2_5tipi.24o', ['C1', 'L1', 'L2', 'P1', 'P2'], 0)
base2('base2_11tipi.24o', ['C1', 'L1', 'L2', 'P1', 'P2', 'D1', 'D2', 'S1', 'S2', 'C2', 'C5'], 0)
base2('base2_13sat.24o', ['C1', 'L1', 'L2', 'P2'], 5)

# Lo stesso rover con un evento di nuova stazione (senza epoca, 5 righe di testata) dentro la
# finestra di P1
with open(os.path.join(dir_, 'rover.obs')) as f:
    righe = f.readlines()
k = [i for i, r in enumerate(righe) if r.startswith('>')][3]
righe[k:k] = ['>%31s%3d\n' % (3, 5), '%-60sMARKER NAME\n' % 'P1', '%-60sMARKER NUMBER\n' % 'P1', '%-60sMARKER TYPE\n' % 'GEODETIC',
              '%14.4f%14.4f%14.4f                  ANTENNA: DELTA H/E/N\n' % (HP, 0, 0),
              '%14.4f%14.4f%14.4f                  APPROX POSITION XYZ\n' % tuple(xyz(*punti['P1']))]
with open(os.path.join(dir_, 'rover_evento.obs'), 'w') as f:
    f.writelines(righe)

# Log grezzi: u-blox con L1C/A e L2CL (sigId 0 e 3), trkStat pr, fase e mezzo ciclo validi, checksum
# Fletcher; NovAtel RANGEB con L1C/A e L2P semicodeless (tipo 0 e 9), ADR = -fase, CRC-32 con
# registro iniziale 0. Tempo di aggancio crescente, così convbin non segna salti di ciclo.
with open(os.path.join(dir_, 'rover.ubx'), 'wb') as u, open(os.path.join(dir_, 'rover.log'), 'wb') as n:
    for k, (t, o) in enumerate(rov):
        m = struct.pack('<dHbBBB2x', t, WEEK, 18, 2 * len(o), 1, 1) + b''.join(
            struct.pack('<ddfBBBBHBBBBBx', p, l[j], 0, 0, s, 3 * j, 0, min(64500, int(t - t0) * 1000 + 1000), 45, 0, 0, 0, 7)
            for s, p, l in o for j in (0, 1))
        m = bytes([2, 0x15]) + struct.pack('<H', len(m)) + m
        u.write(b'\xb5\x62' + m + bytes([sum(m) % 256, sum((len(m) - i) * b for i, b in enumerate(m)) % 256]))
        m = struct.pack('<I', 2 * len(o)) + b''.join(
            struct.pack('<HHdfdffffI', s, 0, p, 0.1, -l[j], 0.01, 0, 45, t - t0 + 10, 0x1C04 | 9 * j << 21)
            for s, p, l in o for j in (0, 1))
        m = b'\xaa\x44\x12\x1c' + struct.pack('<HBBHHBBHIIHH', 43, 0, 32, len(m), k, 0, 180, WEEK, int(t * 1000), 0, 0, 0) + m
        n.write(m + struct.pack('<I', zlib.crc32(m, 0xFFFFFFFF) ^ 0xFFFFFFFF))

# Database del controller: le tabelle come le crea 008, posizioni misurate a circa un metro dal vero
src = os.path.join(os.path.dirname(os.path.abspath(__file__)), '..', '..', '008_CubeADriver', 'src')
sql = [re.search(r'TableCreateSQL = "(CREATE TABLE %s .*?)";' % n, open(os.path.join(src, fn)).read()).group(1)
       for n, fn in (('Point', 'Point.cs'), ('GPSCoordinate', 'Table_GPSCoordinate.cs'))]
dbf = os.path.join(dir_, 'controller.db')
if os.path.exists(dbf):
    os.remove(dbf)
db = sqlite3.connect(dbf)
for s in sql:
    db.execute(s)


def riga(s, **v):  # ogni colonna piena: 0 i numeri, '' i testi, v le altre
    col = [c.split()[:2] for c in re.search(r'\((.*)\)', s).group(1).split(',')]
    v = {n: v.get(n, 0 if t in ('INT', 'INTEGER', 'INT64', 'DOUBLE') else '') for n, t in col}
    v.pop('ID') if 'PRIMARY' in s else None
    db.execute('INSERT INTO %s (%s) VALUES (%s)' % (s.split()[2], ','.join(v), ','.join('?' * len(v))), list(v.values()))


for k, (n, (la, lo, h)) in enumerate(punti.items()):
    ml, mo, mh = la + 1e-5, lo - 1e-5, h + 0.8
    ne = [(b - a) * r for a, b, r in ((base[0], ml, 111137.0), (base[1], mo, 78239.0))]
    a, b = epoche[k * EPOCHE], epoche[k * EPOCHE + EPOCHE - 1]
    riga(sql[0], NAME=n, CODE='GPS', Latitude=ml, Longitude=mo, Altitude=mh, North=ne[0], East=ne[1], Height=mh, GPSID='G' + n,
         ElevMask=10, StartTime='2024-03-12 %02d:%02d:%02d' % cal(a)[3:], EndTime='2024-03-12 %02d:%02d:%02d' % cal(b)[3:])
    riga(sql[1], ID='G' + n, WGS84Latitude=ml, WGS84Longitude=mo, WGS84Altitude=mh, Pos_State='FLOAT', Antenna_MeasureHeight=HP,
         Antenna_AntennaHeight=HP, Base_ID='BASE', Base_Latitude=base[0], Base_Longitude=base[1], Base_Altitude=base[2],
         LocalDate='2024-03-12', LocalTime='10:00:00', UTCDate='2024-03-12', UTCTime='10:00:00')
    vero.append('%s %.9f %.9f %.4f %.4f %.4f' % (n, la, lo, h, (lo - base[1]) * 78239.0, (la - base[0]) * 111137.0))
db.commit()
open(os.path.join(dir_, 'vero.txt'), 'w').write('\n'.join(vero) + '\n')
